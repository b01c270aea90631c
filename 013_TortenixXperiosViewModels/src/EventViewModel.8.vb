Imports System.Windows.Input
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports LKBandViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKBandViewModel
Imports LKDetentionRoomViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKDetentionRoomViewModel
Imports LKDisciplineViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKDisciplineViewModel
Imports LKEntitlementViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKEntitlementViewModel
Imports LKGroupViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKGroupViewModel
Imports LKOrchestraViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKOrchestraViewModel
Imports LKPupilViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKPupilViewModel
Imports LKPupilActivityViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKPupilActivityViewModel
Imports LKTeacherViewModel = Tortenix.Xperios.ViewModels.LinkedData.LKTeacherViewModel

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
        Get
            ' This flag has no view-mode default. It is shown in every mode unless the user
            ' setting for this key says Hide.
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
#Region "Income"
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
#End Region
                ' Any visibility value other than Hide, Show or NotSpecified falls through to
                ' here and hides the field. A new CheckVisibilityEnum member therefore hides
                ' every field until these Select blocks handle it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            ' UserGetLabelDsc fills returnValue by reference and reports whether a user
            ' caption exists for this key. When it does, that text is returned with no further
            ' checks.
            Dim foundRecord As Boolean = UserGetLabelDsc("LedgerCode_Archive", returnValue)
            If foundRecord = False Then
                ' The "Archive" language key is shared by the archive captions of the ledger
                ' code, the form and the report subject. Changing its text changes all three
                ' unless a user caption overrides one of them.
                returnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("LedgerCode_Archive")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    ' Every view mode returns True here, so with no user setting this field is
                    ' always shown. Only an explicit Hide removes it.
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#Region "LK AdditionalInformationForm"
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            ' In design mode a fixed placeholder is returned so the field can render without
            ' linked data. At run time the value is Nothing when no form is linked.
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormDsc Value)"
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            ' The settings key must stay the same as the key passed to UserCodeCheckVisibility
            ' for this field. Both follow the pattern link name, underscore, column name.
            Dim foundRecord As Boolean = UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", returnValue)
            If foundRecord = False Then
                ' The first argument is the language key and the second is the text used when
                ' the key has no entry. TortenixFormDsc is the shared key for this caption.
                returnValue = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' With no user setting, Insert mode hides this field while the
                            ' linked form has no description; Update and every other mode show
                            ' it. VB string equality treats Nothing as equal to "", so when no
                            ' form is linked the value is Nothing and the field is hidden too.
                            If AdditionalInformationForm_TortenixFormDsc = "" Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Int32
        Get
            ' The design-mode value is one real form type, so the formatted caption and the
            ' Insert visibility check both behave as they would for a filled record.
            If Bootstrapper.IsDesignMode Then Return TortenixFormModel.TortenixFormTypeEnum.APPLICATIONAUDITION
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormType
        End Get
    End Property
    ''' <remarks>This function uses Linked Data</remarks>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            'Check If a Value has been set
            Dim returnValue As String = ""
            ' A formatted value stored in the user's settings replaces the built-in caption
            ' completely. The Select below runs only when none is found for this key.
            Dim foundRecord As Boolean = UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", returnValue)
            If foundRecord = False Then
                ' Form types without a caption here, NOTSET among them, format as an empty
                ' string. Each caption has a matching per-type visibility flag further down.
                Select Case AdditionalInformationForm_TortenixFormType
                    Case TortenixFormModel.TortenixFormTypeEnum.APPLICATIONAUDITION
                        returnValue = "Audition Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.APPLICATIONEVENT
                        returnValue = "Event Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.APPLICATIONEXAM
                        returnValue = "Exam Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.APPLICATIONGROUP
                        returnValue = "Group Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.APPLICATIONTUITION
                        returnValue = "Tuition Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.APPLICATIONHIRE
                        returnValue = "Hire Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.RECORDCARD
                        returnValue = "Record Card"
                    Case TortenixFormModel.TortenixFormTypeEnum.NOTEOFINTEREST
                        returnValue = "Note Of Interest"
                    Case Else
                        returnValue = ""
                End Select
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Label properties never return Nothing from the fallback path: the language call is given
    ''' an English default for when the key has no entry.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' On Insert, the form type stays hidden while it equals NOTSET.
                            ' Any other value, including one with no caption in the formatted
                            ' property, shows it.
                            If AdditionalInformationForm_TortenixFormType = TortenixFormModel.TortenixFormTypeEnum.NOTSET Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each form type option has its own flag, keyed as the field key plus the option name, so
    ''' a user can hide single options from the list. All of them default to shown.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
            Select Case enumValue
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
        Get
            ' The design-mode placeholder is False, so a designer shows the unchecked state.
            If Bootstrapper.IsDesignMode Then Return False
            Return AdditionalInformationForm_TortenixFormLK?.AllowTeacherToView
        End Get
    End Property
    ''' <summary>
    ''' A user caption for this checkbox replaces the language text completely, whatever the
    ''' current language.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    ' Every branch returns True, so this flag does not depend on the view
                    ' mode. Only a user Hide setting hides it.
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("AdditionalInformationForm_Archive", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm_Archive")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "LK ReportDiscipline"
    <VSEditor("tblReportDiscipline", "DisciplineDsc", MaxLength:=30)>
    Public ReadOnly Property ReportDiscipline_DisciplineDsc As String
        Get
            ' The placeholder text marks the value as design-time only. It should never appear
            ' at run time, where the description comes from the linked report subject.
            If Bootstrapper.IsDesignMode Then Return "(DisciplineDsc Value)"
            Return ReportDiscipline_ReportDisciplineLK?.DisciplineDsc
        End Get
    End Property
    ''' <summary>
    ''' The caption key here uses the ReportDiscipline prefix, so user captions for this field
    ''' are kept apart from any other discipline field.
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_DisciplineDsc_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ReportDiscipline_DisciplineDsc", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("DisciplineDsc", "Discipline")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_DisciplineDsc_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ReportDiscipline_DisciplineDsc")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' The empty-description rule applies here too. On Insert, a
                            ' missing or blank discipline description hides the field, because
                            ' Nothing compares equal to "".
                            If ReportDiscipline_DisciplineDsc = "" Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_Archive_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ReportDiscipline_Archive", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_Archive_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ReportDiscipline_Archive")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    ' Archive fields are shown in every view mode when the user has no
                    ' setting. Unlike the description fields, they have no empty-value check.
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "LK ServiceType"
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            ' The value is Nothing when no service type is linked. The Insert checks below
            ' rely on that comparing equal to "".
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property
    ''' <summary>
    ''' Service type captions are looked up per column, so each one can be renamed on its own in
    ''' the user's settings.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_ServiceTypeDsc", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' On Insert, the service type description is shown only once it
                            ' has text. In Update it is shown even when empty.
                            If ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_ServiceTypeTitle", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' The title follows the same rule. It is hidden on Insert while
                            ' empty or while no service type is linked.
                            If ServiceType_ServiceTypeTitle = "" Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' The subtitle follows the same rule as the title. It is hidden on
                            ' Insert when empty and always shown in Update.
                            If ServiceType_ServiceTypeSubTitle = "" Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            ' The design-mode category is the Tuition member, so the formatted property can
            ' resolve a caption in the designer.
            If Bootstrapper.IsDesignMode Then Return ServiceTypeModel.ServiceTypeCategoryEnum.Tuition
            Return If(ServiceType_ServiceTypeLK?.ServiceTypeCategory, CByte(0))
        End Get
    End Property
    ''' <summary>
    ''' Gets the formatted value of ServiceType_ServiceTypeCategory
    ''' </summary>
    ''' <remarks>This Function uses Linked Data</remarks>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            'Check If a Value has been set
            Dim returnValue As String = ""
            ' A stored user value wins here as well. The enum lookup runs only when
            ' UserGetFormattedValue reports nothing found.
            Dim foundRecord As Boolean = UserGetFormattedValue("ServiceType_ServiceTypeCategory", returnValue)
            If foundRecord = False Then
                ' The enum list is rebuilt on every read of this property, because nothing
                ' here caches it.
                Dim enumList As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                ' KeyValuePair is a structure, so when no enum member matches the category,
                ' FirstOrDefault returns an empty pair and the caption comes back as Nothing,
                ' not "". Because the list is sorted by caption before filtering, two members
                ' with the same numeric value would resolve to the alphabetically first
                ' caption. The Key is compared as an Integer against the Byte category, so the
                ' numeric values must line up.
                returnValue = enumList.OrderBy(Function(x) x.Value).Where(Function(x) CInt(x.Key) = ServiceType_ServiceTypeCategory).FirstOrDefault().Value
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_ServiceTypeCategory", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    ' The category is a Byte with no empty state, so no view mode hides it by
                    ' default. Only the user setting can hide it.
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeFullDsc Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' The full description can be long, but the Insert check tests
                            ' only for an empty or missing value.
                            If ServiceType_ServiceTypeFullDsc = "" Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ServiceType_ServiceTypeLK?.LedgerCode, Guid.Empty)
        End Get
    End Property
    ''' <summary>
    ''' The LedgerCode language key is shared with other captions that use the same key. A user
    ''' caption under ServiceType_LedgerCode overrides only this one.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_LedgerCode", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_LedgerCode")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    ' LedgerCode is a non-nullable Guid, so there is no empty check on Insert.
                    ' The field shows in every mode unless the user hides it.
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property
    ''' <summary>
    ''' The Department caption uses the plain Department language key, so it shares its text
    ''' with any other caption that uses that key.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_Department", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_Department")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' Department is a nullable Guid, so the empty test is Is Nothing
                            ' rather than a comparison with "". It is Nothing when the service
                            ' type has no department and also when no service type is linked,
                            ' because ?. yields Nothing. Either case hides the field on
                            ' Insert.
                            If ServiceType_Department Is Nothing Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditionsURL Value)"
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_TermsAndConditionsURL", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Work out If this Item Is visible
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Dim enumValue As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
#Disable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
            Select Case enumValue
#Enable Warning BC42204  ' XML comment has a 'param' tag for 'viewMode', but there is no parameter by that name
                Case = CheckVisibilityEnum.Hide
                    Return False
                Case = CheckVisibilityEnum.Show
                    Return True
                Case = CheckVisibilityEnum.NotSpecified
                    Select Case ViewMode
                        Case = ViewModeEnumeration.Insert
                            ' On Insert, the terms URL is hidden while blank or while no
                            ' service type is linked. In Update it is shown even when empty.
                            If ServiceType_TermsAndConditionsURL = "" Then Return False Else Return True
                        Case = ViewModeEnumeration.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditions Value)"
            ' Like the other service type values, this is Nothing when no service type is
            ' linked.
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            'Get the Record Have we specified one
            Dim returnValue As String = ""
            ' The caption key follows the same link-name-plus-column pattern as the others, so
            ' a user caption stored under it replaces the language text.
            Dim foundRecord As Boolean = UserGetLabelDsc("ServiceType_TermsAndConditions", returnValue)
            If foundRecord = False Then
                returnValue = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return returnValue
        End Get
    End Property
#End Region
End Class

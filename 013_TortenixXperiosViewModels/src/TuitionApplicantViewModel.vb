' Exposes one tuition applicant record to data binding, field by field, with a label, tooltip and
' in some cases a visibility flag for each field. Every value getter tries sources in a fixed
' order: a sample value when the designer is running, then the typed item model, then the
' LKTuitionApplicantViewModel fallback looked up by column name, and finally a default. Every
' setter needs an item model. It writes through ChangePropertyValue and raises notifications for
' the field and its dependent properties only when that call reports a change. It then marks the
' model modified, flags the parent collection when attached, and reports the old value through
' PropertyModified. Labels and tooltips prefer user-defined text and fall back to language strings
' with built-in English defaults.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK


Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel
#Region "ItemModel"
    ''' <summary>
    ''' Typed view over the untyped ItemModelBase storage held by the base class. Reads and writes
    ''' go straight through, so the base class and this class always see the same record object. The
    ''' getter relies on an implicit conversion, so ItemModelBase must hold a TuitionApplicantModel
    ''' or Nothing.
    ''' </summary>
    Public Shadows Property ItemModel() As TuitionApplicantModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As TuitionApplicantModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "AcademicYear"
    Public Overrides Property AcademicYear() As Guid?
        Get
            ' The design-mode check comes first so that a designer surface gets a fixed sample
            ' value without any model or lookup being loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A null AcademicYear on the model comes back as Nothing. The lookup fallback
                ' below is only reached when there is no item model at all, not when the model's
                ' value is empty.
                If ItemModel.AcademicYear.HasValue Then
                    Return ItemModel.AcademicYear
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                ' The fallback reads by column name string, so the text must match the field name
                ' the lookup view model exposes; a typo compiles but silently returns its default.
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("AcademicYear")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without an item model the assignment is dropped entirely, with no notification and
            ' no modified flag, even if the getter is currently serving a value from the lookup
            ' view model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AcademicYear
                ' The dependent names raised here (visibility and the lookup display) are re-read
                ' by bindings only when ChangePropertyValue reports a real change; assigning the
                ' same value raises nothing.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_Visible")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' Marking modified, flagging the collection and calling PropertyModified happen
                ' even when the value was unchanged, so assigning an identical value still leaves
                ' the record dirty.
                ItemModel.MarkAsModified()
                If Attached Then
                    ' The cast throws InvalidCastException if an attached item's ParentCollection
                    ' is not a ListBaseViewModelCollection of IPupilActivityViewModel, so this
                    ' class must only be attached to that kind of collection.
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' oldValue was captured before ChangePropertyValue ran, so PropertyModified
                ' receives the prior value rather than the new one.
                Me.PropertyModified("AcademicYear", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AcademicYear_Label() As String
        Get
            Dim label As String = ""
            ' When UserGetLabelDsc returns True it has already placed a user-defined label into
            ' label. Otherwise the language string keyed by the field name is used, with "Academic
            ' Year" as the default text.
            If Not UserGetLabelDsc("AcademicYear", label) Then
                label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AcademicYear")
            ' An empty result means no user tooltip is defined. Under VB string comparison a
            ' Nothing result also equals "", so both cases fall through to the language string.
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "AcceptedDate"
    Public Overrides Property AcceptedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample date. CDate parses the text using the current culture's
                ' rules.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AcceptedDate.HasValue Then
                    Return ItemModel.AcceptedDate
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Date?)("AcceptedDate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.AcceptedDate
                ' A successful change also refreshes AcceptedDate_Formatted, so any formatted
                ' display stays in step with the raw date.
                If ChangePropertyValue(ItemModel.AcceptedDate, value, "AcceptedDate") Then
                    RaisePropertyChanged("AcceptedDate")
                    RaisePropertyChanged("AcceptedDate_Formatted")
                    RaisePropertyChanged("AcceptedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("AcceptedDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AcceptedDate_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcceptedDate", label) Then
                label = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property AcceptedDate_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AcceptedDate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AcceptedDate_ToolTip", "Enter Accepted Date")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "Activity"
    ''' <summary>
    ''' The VSEditor attribute ties this property to the Activity column of tblTuitionApplicant.
    ''' Unlike most fields here this property is not an override, so it is declared only on this
    ''' class.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public Property Activity() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Activity is a non-nullable Guid, so the model value is returned directly with no
                ' HasValue check.
                Return ItemModel.Activity
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("Activity")
            Else
                ' Returning Nothing from a Guid property yields the default Guid value, not a
                ' null.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.Activity
                If ChangePropertyValue(ItemModel.Activity, value, "Activity") Then
                    RaisePropertyChanged("Activity")
                    ' Only the field and its lookup display are refreshed; Activity_Visible does
                    ' not depend on the value, so it is not raised.
                    RaisePropertyChanged("Activity_ActivityLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("Activity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Activity_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Activity", label) Then
                label = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Activity_Visible() As Boolean
        Get
            ' Maps the user-code visibility rule to a Boolean: Hide gives False, Show and
            ' Notspecified give True, and any other enum value gives False. Activity is therefore
            ' shown by default.
            Select Case UserCodeCheckVisibility("Activity")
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

    Public ReadOnly Property Activity_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Activity")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Activity_ToolTip", "Enter Activity")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "ActivityPlan"
    ''' <summary>
    ''' ActivityPlan is optional (Guid?). ActivityPlan_IsChecked and ActivityPlan_Visible both
    ''' derive from whether it has a value, which is why its setter raises those names too.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public Property ActivityPlan() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityPlan.HasValue Then
                    Return ItemModel.ActivityPlan
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("ActivityPlan")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityPlan
                If ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                    RaisePropertyChanged("ActivityPlan")
                    RaisePropertyChanged("ActivityPlan_Visible")
                    RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
                    ' ActivityPlan_IsChecked is raised because the checkbox state is derived from
                    ' HasValue. For example, setting a plan when there was none flips the checkbox
                    ' from False to True.
                    RaisePropertyChanged("ActivityPlan_IsChecked")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("ActivityPlan", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox that mirrors whether ActivityPlan is set. Unchecking clears the plan, which runs
    ''' the full ActivityPlan setter with its notifications and modified flags. Checking does not
    ''' create a plan; ActivityPlan stays Nothing until one is chosen, so IsChecked still reads
    ''' False afterward.
    ''' </summary>
    Public Property ActivityPlan_IsChecked() As Boolean
        Get
            Return ActivityPlan.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ActivityPlan.HasValue
            If Not value Then
                ActivityPlan = Nothing
            End If
            ' These notifications and PropertyModified run on every assignment, including
            ' checking, and including when the value did not change.
            RaisePropertyChanged("ActivityPlan_IsChecked")
            RaisePropertyChanged("ActivityPlan_Visible")
            Me.PropertyModified("ActivityPlan_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit user rule, ViewMode 0 hides an empty plan. For example, in
                    ' ViewMode 0 with ActivityPlan Nothing this returns False, while with a plan
                    ' set it returns True. Any other ViewMode shows the field whether or not a
                    ' plan is set.
                    If ViewMode = 0 Then
                        If Not ActivityPlan.HasValue Then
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

    Public ReadOnly Property ActivityPlan_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityPlan")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "ActivityPlanType"
    Public Overrides Property ActivityPlanType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample code for the plan type.
                Return "C"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanType
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("ActivityPlanType")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' String setters ignore Nothing as well as a missing model. A caller can store an
            ' empty string but cannot clear the field to Nothing through this property.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityPlanType
                If ChangePropertyValue(ItemModel.ActivityPlanType, value, "ActivityPlanType") Then
                    RaisePropertyChanged("ActivityPlanType")
                    ' A change also refreshes ActivityPlanType_Formatted so any formatted display
                    ' stays in step with the stored code.
                    RaisePropertyChanged("ActivityPlanType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("ActivityPlanType", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityPlanType_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlanType", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return label
        End Get
    End Property
#End Region

#Region "Combos - Activity Plan Type"
    ''' <summary>
    ''' Each of these combo options has its own visibility key of the form
    ''' ActivityPlanType_&lt;option&gt;. A user rule can hide individual choices of the plan type
    ''' list while the others remain; with no rule, every option is shown.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_ClassroomLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_ClassroomLesson")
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
    ''' Same mapping as the other options: Hide gives False, Show and Notspecified give True, and
    ''' any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_GroupLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_GroupLesson")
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

    Public ReadOnly Property ActivityPlanType_IndividualLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_IndividualLesson")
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

    Public ReadOnly Property ActivityPlanType_SharedLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_SharedLesson")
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
    ''' The Undefined option also defaults to visible; hiding it requires an explicit Hide rule from
    ''' user code.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Undefined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_Undefined")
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
    ''' Tooltip for the plan type field as a whole, not for an individual combo option.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityPlanType_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityPlanType")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityPlanType_ToolTip", "Enter Activity Plan Type")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "ActivityRate"
    Public Overrides Property ActivityRate() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A null ActivityRate on the model comes back as Nothing without consulting the
                ' lookup view model.
                If ItemModel.ActivityRate.HasValue Then
                    Return ItemModel.ActivityRate
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("ActivityRate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate
                If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                    ' Raises the visibility and lookup display names, so anything bound to those
                    ' re-evaluates when the rate reference changes.
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("ActivityRate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityRate_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityRate", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityRate_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityRate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "AdditionalInformationForm"
    Public Overrides Property AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Same source order as the other optional references: design sample, then model
                ' value or Nothing, then the lookup view model by name.
                If ItemModel.AdditionalInformationForm.HasValue Then
                    Return ItemModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
                If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    ' The AdditionalInformationForm_AdditionalInformationFormLK name follows the
                    ' <field>_<field>LK pattern the bindings use for the lookup display of a
                    ' reference field.
                    RaisePropertyChanged("AdditionalInformationForm_AdditionalInformationFormLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("AdditionalInformationForm", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", label) Then
                label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AdditionalInformationForm")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "AdditionalInformationXML"
    Public Overrides Property AdditionalInformationXML() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text, so the designer shows something readable in place
                ' of real XML.
                Return "(AdditionalInformationXML Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AdditionalInformationXML
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with the other string fields, assigning Nothing is ignored. The XML text is
            ' stored as given, with no parsing or validation here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.AdditionalInformationXML
                If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                    RaisePropertyChanged("AdditionalInformationXML")
                    RaisePropertyChanged("AdditionalInformationXML_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("AdditionalInformationXML", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AdditionalInformationXML", label) Then
                label = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AdditionalInformationXML")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AdditionalInformationXML_ToolTip", "Enter Additional Information XML")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "ApplicationDateTime"
    ''' <summary>
    ''' ApplicationDateTime is non-nullable, so there is no HasValue branch. Without a model or
    ''' lookup source the getter returns Date.MinValue instead of Nothing.
    ''' </summary>
    Public Overrides Property ApplicationDateTime() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationDateTime
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Date)("ApplicationDateTime")
            Else
                Return Date.MinValue
            End If
        End Get
        Set(ByVal value As Date)
            ' A Date cannot be Nothing, so, unlike the string setters, this one checks only for a
            ' model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date = ItemModel.ApplicationDateTime
                If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                    RaisePropertyChanged("ApplicationDateTime")
                    ' A change also refreshes the formatted display of the application date.
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("ApplicationDateTime", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ApplicationDateTime", label) Then
                label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ApplicationDateTime")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ApplicationDateTime_ToolTip", "Enter Application Date Time")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "ApplicationRef"
    Public Overrides Property ApplicationRef() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the reference text.
                Return "(ApplicationRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationRef
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("ApplicationRef")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored. To blank the reference a caller must assign an empty
            ' string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ApplicationRef
                If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                    ' Only ApplicationRef itself is raised, because no formatted, visibility or
                    ' lookup property depends on it.
                    RaisePropertyChanged("ApplicationRef")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("ApplicationRef", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ApplicationRef", label) Then
                label = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ApplicationRef")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ApplicationRef_ToolTip", "Enter Application Ref")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "Booker"
    ''' <summary>
    ''' Same pattern as the other optional references. This region provides the value only; its
    ''' label and tooltip come from the base class.
    ''' </summary>
    Public Overrides Property Booker() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Booker.HasValue Then
                    Return ItemModel.Booker
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Booker")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Booker
                ' A successful change refreshes Booker_Visible and the Booker_BookerLK lookup
                ' display along with the value itself.
                If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                    RaisePropertyChanged("Booker")
                    RaisePropertyChanged("Booker_Visible")
                    RaisePropertyChanged("Booker_BookerLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified("Booker", oldValue, True)
            End If
        End Set
    End Property
#End Region

End Class

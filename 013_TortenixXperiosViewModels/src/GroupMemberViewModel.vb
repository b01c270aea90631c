' Exposes the fields of a group member record as bindable properties of a pupil activity view
' model. Each field also has a label and a tooltip, and some have visibility, formatted-text or
' check-box companions. Every value getter checks its sources in a fixed order: a design-time
' placeholder, then the attached GroupMemberModel, then LKGroupMemberViewModel by field name, then
' an empty default. Every setter writes only through ItemModel and raises change notifications for
' the property and its dependent display properties when the value changed. It then flags the
' model, the owning collection and this view model as modified and records the old value through
' PropertyModified. Label and tooltip getters prefer user-defined text and otherwise look up a
' language string keyed by the field name.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Properties - # 3rd Generation, Standard Property for source models"

    ''' <summary>
    ''' ItemModel holds nothing of its own: it reads and writes the base class's ItemModelBase, so
    ''' the base class and this typed view share one model instance, and replacing either replaces
    ''' both.
    ''' </summary>
    Public Property ItemModel As GroupMemberModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As GroupMemberModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' AcademicYear is the template for the nullable Guid fields that follow; they differ only in
    ''' field name and in the dependent names they raise.
    ''' </summary>
    Public Overrides Property AcademicYear As Guid?
        Get
            ' The branches are tried in order, so design mode wins even when a model is attached,
            ' and the lookup view model is consulted only when there is no ItemModel at all.
            Dim result As Guid?
            ' In the designer a fixed placeholder is returned so bound controls have something to
            ' render without any record loaded.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A null model value is passed through as Nothing; it does not fall back to the
                ' lookup view model, which is reached only when ItemModel itself is missing.
                If ItemModel.AcademicYear.HasValue Then
                    result = ItemModel.AcademicYear
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                ' The lookup is keyed by the field name as a string, so the text must match the
                ' field exactly; a mismatch is not caught at compile time.
                result = Me.LKGroupMemberViewModel.GetValue(Of Guid?)("AcademicYear")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the assignment is dropped silently, even when the getter is
            ' currently showing a value taken from the lookup view model.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because afterwards
                ' the model already holds the new value and PropertyModified needs the previous
                ' one.
                Dim oldValue As Guid? = ItemModel.AcademicYear
                ' ChangePropertyValue receives the model property, the incoming value and the
                ' field name. Only when it returns True are notifications raised, both for the
                ' value and for its derived visibility and lookup names, so bindings on those
                ' refresh too.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_Visible")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' These flagging steps sit outside the changed-value test, so assigning the
                ' current value again still marks the model, the collection and this view model as
                ' modified and still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' Attached gates the parent flag. The DirectCast throws InvalidCastException if
                ' the view model is attached but ParentCollection is not a
                ' ListBaseViewModelCollection of IPupilActivityViewModel.
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' PropertyModified is given the field name and the pre-change value. Every setter
                ' in this class passes True as the last argument.
                Me.PropertyModified(Of Guid?)("AcademicYear", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AcademicYear_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label by reference and returns True when a user-defined label
            ' exists. Only otherwise is the language string fetched by the field-name key, with
            ' the readable English text passed alongside it.
            If Not UserGetLabelDsc("AcademicYear", label) Then
                label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' The language lookup is used for any empty result from UserDefinedToolTip, including
            ' Nothing, because VB's string = treats Nothing as equal to "". That lookup uses a key
            ' made of the field name plus _ToolTip.
            Dim toolTip As String = UserDefinedToolTip("AcademicYear")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read order and write steps as AcademicYear. Its setter also refreshes
    ''' AcceptedDate_Formatted, because the formatted text is derived from this date.
    ''' </summary>
    Public Overrides Property AcceptedDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AcceptedDate.HasValue Then
                    result = ItemModel.AcceptedDate
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of DateTime?)("AcceptedDate")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.AcceptedDate
                ' The formatted and visibility names are raised only on a real change; the
                ' modified flags below still run unconditionally.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.AcceptedDate, value, "AcceptedDate") Then
                    RaisePropertyChanged("AcceptedDate")
                    RaisePropertyChanged("AcceptedDate_Formatted")
                    RaisePropertyChanged("AcceptedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("AcceptedDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AcceptedDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AcceptedDate", label) Then
                label = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property AcceptedDate_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AcceptedDate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AcceptedDate_ToolTip", "Enter Accepted Date")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' ActivityRate uses the nullable Guid pattern; on a real change its setter refreshes
    ''' ActivityRate_Visible and ActivityRate_ActivityRateLK.
    ''' </summary>
    Public Overrides Property ActivityRate As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate.HasValue Then
                    result = ItemModel.ActivityRate
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of Guid?)("ActivityRate")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("ActivityRate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityRate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityRate", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityRate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' AdditionalInformationForm uses the same nullable Guid pattern, with its own visibility and
    ''' lookup names raised on change.
    ''' </summary>
    Public Overrides Property AdditionalInformationForm As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AdditionalInformationForm.HasValue Then
                    result = ItemModel.AdditionalInformationForm
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_AdditionalInformationFormLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("AdditionalInformationForm", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", label) Then
                label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AdditionalInformationForm")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' String fields have no HasValue step: the model's string is returned as stored, and with
    ''' neither a model nor a lookup the getter returns Nothing.
    ''' </summary>
    Public Overrides Property AdditionalInformationXML As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AdditionalInformationXML Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.AdditionalInformationXML
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of String)("AdditionalInformationXML")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Unlike the nullable setters, a Nothing value is ignored here. The stored text, the
            ' modified flags and PropertyModified are left untouched, while an empty string is
            ' accepted and recorded, so clearing the field takes "" rather than Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.AdditionalInformationXML
                If Me.ChangePropertyValue(Of String)(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                    RaisePropertyChanged("AdditionalInformationXML")
                    ' Only the formatted companion is refreshed; this field raises no visibility
                    ' or lookup name.
                    RaisePropertyChanged("AdditionalInformationXML_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("AdditionalInformationXML", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AdditionalInformationXML", label) Then
                label = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AdditionalInformationXML")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AdditionalInformationXML_ToolTip", "Enter Additional Information XML")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' ApplicationDateTime is a non-nullable DateTime, so the last fallback is DateTime.MinValue
    ''' rather than Nothing; a caller cannot tell a missing record from a stored MinValue.
    ''' </summary>
    Public Overrides Property ApplicationDateTime As DateTime
        Get
            Dim result As DateTime
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ApplicationDateTime
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of DateTime)("ApplicationDateTime")
            Else
                result = DateTime.MinValue
            End If
            Return result
        End Get
        Set(value As DateTime)
            ' There is no null guard, because the type cannot be Nothing; any DateTime, MinValue
            ' included, is written to the model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime = ItemModel.ApplicationDateTime
                If Me.ChangePropertyValue(Of DateTime)(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                    RaisePropertyChanged("ApplicationDateTime")
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime)("ApplicationDateTime", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ApplicationDateTime", label) Then
                label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ApplicationDateTime")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ApplicationDateTime_ToolTip", "Enter Application Date Time")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' ApplicationRef follows the same string rules as AdditionalInformationXML, so a Nothing
    ''' assignment is ignored here too.
    ''' </summary>
    Public Overrides Property ApplicationRef As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ApplicationRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ApplicationRef
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of String)("ApplicationRef")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ApplicationRef
                ' Only the property's own name is raised, because this field has no formatted,
                ' visibility or lookup companion.
                If Me.ChangePropertyValue(Of String)(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                    RaisePropertyChanged("ApplicationRef")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("ApplicationRef", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationRef_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ApplicationRef", label) Then
                label = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationRef_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ApplicationRef")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ApplicationRef_ToolTip", "Enter Application Ref")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Declared without Overrides, unlike the earlier fields, and tagged with a VSEditor attribute
    ''' naming tblGroupMember and this field. Its label, tooltip, visibility and check-box
    ''' properties are declared alongside it in the same way.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public Property AuditionApplicant As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AuditionApplicant.HasValue Then
                    result = ItemModel.AuditionApplicant
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of Guid?)("AuditionApplicant")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AuditionApplicant
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.AuditionApplicant, value, "AuditionApplicant") Then
                    RaisePropertyChanged("AuditionApplicant")
                    RaisePropertyChanged("AuditionApplicant_Visible")
                    RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("AuditionApplicant", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AuditionApplicant", label) Then
                label = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Mirrors whether AuditionApplicant has a value. Unchecking clears the key through its setter,
    ''' which does nothing without an ItemModel. Checking assigns no value, so the getter keeps
    ''' returning False until a key is set elsewhere.
    ''' </summary>
    Public Property AuditionApplicant_IsChecked As Boolean
        Get
            Return AuditionApplicant.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = AuditionApplicant.HasValue
            If Not value Then
                AuditionApplicant = Nothing
            End If
            ' The notifications and PropertyModified run whether or not anything changed, with
            ' oldValue holding the checked state from before the call.
            RaisePropertyChanged("AuditionApplicant_IsChecked")
            RaisePropertyChanged("AuditionApplicant_Visible")
            Me.PropertyModified(Of Boolean)("AuditionApplicant_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility is asked first: Hide and Show are final, and only Notspecified
    ''' applies the built-in rule. For example, Notspecified in View mode with AuditionApplicant
    ''' Nothing gives False, while the same record in any other view mode gives True.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AuditionApplicant.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any other enum value hides the field.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The same user-first, language-second fallback as the other tooltips, for the non-overriding
    ''' field.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AuditionApplicant")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AuditionApplicant_ToolTip", "Enter Audition Applicant")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' A value from UserGetFormattedValue takes precedence. Otherwise the date is written as day,
    ''' abbreviated month and two-digit year, e.g. 5 March 2024 gives 05-Mar-24 under an English
    ''' culture, and a null date yields "".
    ''' </summary>
    Public ReadOnly Property AuditionApprovedDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("AuditionApprovedDate", formatted) Then
                If AuditionApprovedDate.HasValue Then
                    ' CurrentUICulture supplies the month abbreviation, so the same date reads
                    ' differently under another UI language.
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApprovedDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Declared without Overrides, like AuditionApplicant, and tagged with VSEditor for
    ''' tblGroupMember and this field.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public Property AuditionApprovedDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AuditionApprovedDate.HasValue Then
                    result = ItemModel.AuditionApprovedDate
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of DateTime?)("AuditionApprovedDate")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.AuditionApprovedDate
                ' AuditionApprovedDate_Formatted is computed from this value on each read, so
                ' raising its name here keeps the displayed text in step.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.AuditionApprovedDate, value, "AuditionApprovedDate") Then
                    RaisePropertyChanged("AuditionApprovedDate")
                    RaisePropertyChanged("AuditionApprovedDate_Formatted")
                    RaisePropertyChanged("AuditionApprovedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("AuditionApprovedDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionApprovedDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AuditionApprovedDate", label) Then
                label = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checking stamps today's date with the time part cleared, and unchecking sets Nothing. Both
    ''' go through the AuditionApprovedDate setter, so neither is stored unless ItemModel exists.
    ''' </summary>
    Public Property AuditionApprovedDate_IsChecked As Boolean
        Get
            Return AuditionApprovedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = AuditionApprovedDate.HasValue
            ' The CType is needed: without it, If would type the result as Date, and Nothing would
            ' become the default date 1 January 0001 rather than an empty value. Checking an
            ' already-checked box overwrites the stored date with today's.
            AuditionApprovedDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
            RaisePropertyChanged("AuditionApprovedDate_IsChecked")
            RaisePropertyChanged("AuditionApprovedDate_Visible")
            Me.PropertyModified(Of Boolean)("AuditionApprovedDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule as AuditionApplicant_Visible, keyed on AuditionApprovedDate: under
    ''' Notspecified in View mode, an empty date hides the field, and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property AuditionApprovedDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AuditionApprovedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AuditionApprovedDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property AuditionApprovedDate_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AuditionApprovedDate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AuditionApprovedDate_ToolTip", "Enter Audition Approved Date")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Booker uses the nullable Guid pattern; on a real change its setter refreshes Booker_Visible
    ''' and Booker_BookerLK.
    ''' </summary>
    Public Overrides Property Booker As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Booker.HasValue Then
                    result = ItemModel.Booker
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of Guid?)("Booker")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Booker
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.Booker, value, "Booker") Then
                    RaisePropertyChanged("Booker")
                    RaisePropertyChanged("Booker_Visible")
                    RaisePropertyChanged("Booker_BookerLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("Booker", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Booker_Label As String
        Get
            Dim label As String = ""
            ' Booker's key and English text are identical, so the label reads the same whether or
            ' not a translation exists.
            If Not UserGetLabelDsc("Booker", label) Then
                label = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return label
        End Get
    End Property

    Public Overrides ReadOnly Property Booker_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Booker")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Booker_ToolTip", "Enter Booker")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 uses the nullable Guid pattern, with Bursary1_Visible and Bursary1_Bursary1LK
    ''' raised on change.
    ''' </summary>
    Public Overrides Property Bursary1 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Bursary1.HasValue Then
                    result = ItemModel.Bursary1
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupMemberViewModel IsNot Nothing Then
                result = Me.LKGroupMemberViewModel.GetValue(Of Guid?)("Bursary1")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' As in every setter here, the new value is discarded without notice when ItemModel is
            ' missing.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Bursary1
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.Bursary1, value, "Bursary1") Then
                    RaisePropertyChanged("Bursary1")
                    RaisePropertyChanged("Bursary1_Visible")
                    RaisePropertyChanged("Bursary1_Bursary1LK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("Bursary1", oldValue, True)
            End If
        End Set
    End Property

End Class

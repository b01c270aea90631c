' Exposes the columns of a study record as bindable properties. Each getter reads from ItemModel
' when a record is loaded, otherwise from the LKStudyViewModel lookup row, and returns a constant
' when Bootstrapper reports design mode. Writes go only to ItemModel. A setter captures the old
' value and passes the new one to ChangePropertyValue. When that call reports a change, the setter
' raises notifications for the property and for any display property derived from it, then calls
' PropertyModified. Every column also has read-only _Label, _ToolTip and _Visible companions, and
' the dates and status have _Formatted ones. These first ask the user hooks UserGetLabelDsc,
' UserDefinedToolTip, UserCodeCheckVisibility and UserGetFormattedValue, then fall back to
' XperiosLanguage text or the built-in rules here, including ViewMode checks that hide blank dates
' and text in read-only mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading
Partial Public Class StudyViewModel
    Inherits RecordCardBaseViewModel(Of StudyModel)
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region " Fields "

    Private _StudyItemViewModelCollection As StudyItemViewModelCollection
    ''' <summary>
    ''' Typed as StudyViewModel itself, so one study view model can hold a reference to another.
    ''' </summary>
    Private _ParentExtractViewModel As StudyViewModel
    ''' <summary>
    ''' The AcademicYear and ServiceType setters raise change notifications for
    ''' AcademicYear_AcademicYearLK and ServiceType_ServiceTypeLK, so anything bound to the lookup
    ''' for those keys refreshes when the key changes.
    ''' </summary>
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel
    Private m_PupilActivityLoaded As Boolean
    ''' <summary>
    ''' Declared with the same type, PupilActivityViewModelCollection, as
    ''' m_PupilActivityViewModelCollection below, although the two are separate fields.
    ''' </summary>
    Private m_StudyMemberViewModelCollection As PupilActivityViewModelCollection
    Private m_IncomeAnalysisData As ChartDataViewModel
    Private m_MemberAnalysisData As ChartDataViewModel
    Private m_ShowIncomeAnalysisChart As Boolean
    Private m_ShowMemberAnalysisChart As Boolean
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

#End Region

#Region " Map Values "

    ''' <summary>
    ''' VSEditor binds this property to the AcademicYear column of tblStudy. The getter resolves in
    ''' a fixed order: design mode, then the loaded ItemModel, then the LKStudyViewModel row. A
    ''' loaded record therefore always wins over the lookup row.
    ''' </summary>
    <VSEditor("tblStudy", "AcademicYear")>
    Public Overloads Property AcademicYear As System.Guid
        Get
            ' Design mode is tested first, so a designer surface gets a constant without either
            ' model being read.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of System.Guid)("AcademicYear")
            End If
            ' Reached only when neither model is present. For a Guid return type Nothing becomes
            ' the default Guid, so callers never receive null here.
            Return Nothing
        End Get
        Set(ByVal Value As System.Guid)
            ' With no ItemModel loaded the assignment is dropped silently. Values that come from
            ' LKStudyViewModel are never written back.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified receives the value as
                ' it stood before this assignment.
                Dim _oldValue As System.Guid = ItemModel.AcademicYear
                ' Notifications fire only when ChangePropertyValue returns True. The lookup-bound
                ' AcademicYear_AcademicYearLK is notified along with the key itself.
                If ChangePropertyValue(ItemModel.AcademicYear, Value, NameOf(AcademicYear)) = True Then
                    RaisePropertyChanged(NameOf(AcademicYear))
                    RaisePropertyChanged(NameOf(AcademicYear_AcademicYearLK))
                End If
                ' Called on every assignment while a model is loaded, whether or not
                ' ChangePropertyValue reported a change, so it also sees writes of an unchanged
                ' value.
                PropertyModified(NameOf(AcademicYear), _oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Labels prefer a user-defined description returned through the ByRef argument of
    ''' UserGetLabelDsc. When that returns False, the text comes from XperiosLanguage keyed by the
    ''' property name, with the English default as fallback.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(AcademicYear), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(AcademicYear), "Academic Year")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' A user rule takes precedence. Hide and Show are final, and only Notspecified defers
            ' to ViewMode, where every mode shows this field.
            Select Case Me.UserCodeCheckVisibility(NameOf(AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a CheckVisibilityEnum value other than the three handled, and that
            ' case hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(AcademicYear))
            ' VB string equality treats Nothing as equal to an empty string, so a missing user
            ' tooltip also falls back. The language key is the property name plus _ToolTip, and
            ' the English text is the fallback.
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(AcademicYear) + "_ToolTip", "Enter Academic Year")
            Return _toolTip
        End Get
    End Property

    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim _formatted As String = ""
            ' Without a user-supplied format, the date is rendered with dd-MMM-yy under the
            ' current UI culture: a two-digit day, the abbreviated month name from that culture
            ' and a two-digit year. An unset date formats the default DateTime rather than
            ' producing an empty string.
            If Me.UserGetFormattedValue(NameOf(EndDate), _formatted) = False Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            Return _formatted
        End Get
    End Property

    <VSEditor("tblStudy", "EndDate")>
    Public Overloads Property EndDate As System.DateTime
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate parses this literal under the current culture to give the design-time
                ' date.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EndDate
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of System.DateTime)("EndDate")
            End If
            ' For a DateTime return, Nothing becomes the default DateTime, which EndDate_Visible
            ' treats as unset.
            Return Nothing
        End Get
        Set(ByVal Value As System.DateTime)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.DateTime = ItemModel.EndDate
                If ChangePropertyValue(ItemModel.EndDate, Value, NameOf(EndDate)) = True Then
                    ' EndDate_Formatted is derived from EndDate, so it is notified in the same
                    ' step, and bound display text stays in step with the value.
                    RaisePropertyChanged(NameOf(EndDate))
                    RaisePropertyChanged(NameOf(EndDate_Formatted))
                End If
                PropertyModified(NameOf(EndDate), _oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(EndDate), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(EndDate), "End Date")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(EndDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' In read-only mode an EndDate equal to the default DateTime (Nothing)
                            ' is hidden instead of showing that default. Editable modes always
                            ' show the field so a date can be entered.
                            If EndDate = Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EndDate_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(EndDate))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(EndDate) + "_ToolTip", "Enter End Date")
            Return _toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength on the attribute caps this column at 10000 characters for the editor. The setter
    ''' itself does not check length.
    ''' </summary>
    <VSEditor("tblStudy", "Instructions", MaxLength:=10000)>
    Public Overloads Property Instructions As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Instructions Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Instructions
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of String)("Instructions")
            End If
            ' Unlike the value-type properties, this fallback is a real null for callers to
            ' handle.
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing is ignored completely: the model keeps its text, no notification
            ' fires and PropertyModified is not called. To clear the field, assign an empty string
            ' instead.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _oldValue As String = ItemModel.Instructions
                    If ChangePropertyValue(ItemModel.Instructions, Value, NameOf(Instructions)) = True Then
                        RaisePropertyChanged(NameOf(Instructions))
                    End If
                    PropertyModified(NameOf(Instructions), _oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Instructions_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Instructions), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Instructions), "Instructions")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property Instructions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Instructions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' The comparison is also True for Nothing, so both null and empty
                            ' instructions are hidden in read-only mode.
                            If Instructions = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Instructions_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(Instructions))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(Instructions) + "_ToolTip", "Enter Instructions")
            Return _toolTip
        End Get
    End Property

    <VSEditor("tblStudy", "OfferInstallments")>
    Public Overloads Property OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OfferInstallments
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of Boolean)("OfferInstallments")
            End If
            ' Nothing becomes False for a Boolean return, so with no model loaded the flag reads
            ' as False.
            Return Nothing
        End Get
        Set(ByVal Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Boolean = ItemModel.OfferInstallments
                If ChangePropertyValue(ItemModel.OfferInstallments, Value, NameOf(OfferInstallments)) = True Then
                    RaisePropertyChanged(NameOf(OfferInstallments))
                End If
                PropertyModified(NameOf(OfferInstallments), _oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(OfferInstallments), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(OfferInstallments), "Offer Installments")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(OfferInstallments))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A False value is not treated as blank, unlike the dates and text fields.
                    ' With no user rule the checkbox shows in every view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(OfferInstallments))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(OfferInstallments) + "_ToolTip", "Enter Offer Installments")
            Return _toolTip
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_Formatted As String
        Get
            Dim _formatted As String = ""
            ' Uses the same user-format-first rule and dd-MMM-yy fallback as EndDate_Formatted,
            ' applied to PaymentDueBy.
            If Me.UserGetFormattedValue(NameOf(PaymentDueBy), _formatted) = False Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
            Return _formatted
        End Get
    End Property

    <VSEditor("tblStudy", "PaymentDueBy")>
    Public Overloads Property PaymentDueBy As System.DateTime
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentDueBy
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of System.DateTime)("PaymentDueBy")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As System.DateTime)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.DateTime = ItemModel.PaymentDueBy
                If ChangePropertyValue(ItemModel.PaymentDueBy, Value, NameOf(PaymentDueBy)) = True Then
                    RaisePropertyChanged(NameOf(PaymentDueBy))
                    ' PaymentDueBy_Formatted is derived from this value, so it is refreshed
                    ' whenever the date changes.
                    RaisePropertyChanged(NameOf(PaymentDueBy_Formatted))
                End If
                PropertyModified(NameOf(PaymentDueBy), _oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDueBy_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(PaymentDueBy), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(PaymentDueBy), "Payment Due By")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PaymentDueBy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A default PaymentDueBy is hidden in read-only mode and shown in
                            ' every other mode.
                            If PaymentDueBy = Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(PaymentDueBy))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(PaymentDueBy) + "_ToolTip", "Enter Payment Due By")
            Return _toolTip
        End Get
    End Property

    <VSEditor("tblStudy", "ServiceType")>
    Public Overloads Property ServiceType As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of System.Guid)("ServiceType")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.Guid = ItemModel.ServiceType
                If ChangePropertyValue(ItemModel.ServiceType, Value, NameOf(ServiceType)) = True Then
                    RaisePropertyChanged(NameOf(ServiceType))
                    ' The lookup-bound ServiceType_ServiceTypeLK is notified with the key, as
                    ' AcademicYear does for its lookup.
                    RaisePropertyChanged(NameOf(ServiceType_ServiceTypeLK))
                End If
                PropertyModified(NameOf(ServiceType), _oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(ServiceType), "Service Type")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the other Guid columns, ServiceType gets no empty-value check in
                    ' read-only mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(ServiceType))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(ServiceType) + "_ToolTip", "Enter Service Type")
            Return _toolTip
        End Get
    End Property

    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim _formatted As String = ""
            ' Uses the same user-format-first rule and dd-MMM-yy pattern under the current UI
            ' culture as the other dates.
            If Me.UserGetFormattedValue(NameOf(StartDate), _formatted) = False Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            Return _formatted
        End Get
    End Property

    <VSEditor("tblStudy", "StartDate")>
    Public Overloads Property StartDate As System.DateTime
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of System.DateTime)("StartDate")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As System.DateTime)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.DateTime = ItemModel.StartDate
                If ChangePropertyValue(ItemModel.StartDate, Value, NameOf(StartDate)) = True Then
                    RaisePropertyChanged(NameOf(StartDate))
                    ' StartDate_Formatted is raised with StartDate so bound display text stays
                    ' current.
                    RaisePropertyChanged(NameOf(StartDate_Formatted))
                End If
                PropertyModified(NameOf(StartDate), _oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(StartDate), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(StartDate), "Start Date")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A default StartDate is hidden in read-only mode, matching EndDate
                            ' and PaymentDueBy.
                            If StartDate = Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(StartDate))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(StartDate) + "_ToolTip", "Enter Start Date")
            Return _toolTip
        End Get
    End Property

    <VSEditor("tblStudy", "Study")>
    Public Overloads Property Study As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Study
            ElseIf LKStudyViewModel IsNot Nothing Then
                ' The lookup row supplies this value under the column name ID rather than Study.
                ' Every other property here reads the lookup row by its own name.
                Return LKStudyViewModel.GetValue(Of System.Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As System.Guid = ItemModel.Study
                If ChangePropertyValue(ItemModel.Study, Value, NameOf(Study)) = True Then
                    RaisePropertyChanged(NameOf(Study))
                End If
                PropertyModified(NameOf(Study), _oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Study_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(Study), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Study), "Study")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property Study_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Study))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Study key is shown in every mode when no user rule applies, including
                    ' read-only mode with an empty value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Study_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(Study))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(Study) + "_ToolTip", "Enter Study")
            Return _toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength caps StudyCode at 30 characters in the editor.
    ''' </summary>
    <VSEditor("tblStudy", "StudyCode", MaxLength:=30)>
    Public Overloads Property StudyCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(StudyCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StudyCode
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of String)("StudyCode")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Null assignments are ignored, as for Instructions, so clearing the code needs an
            ' empty string.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _oldValue As String = ItemModel.StudyCode
                    If ChangePropertyValue(ItemModel.StudyCode, Value, NameOf(StudyCode)) = True Then
                        RaisePropertyChanged(NameOf(StudyCode))
                    End If
                    PropertyModified(NameOf(StudyCode), _oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property StudyCode_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(StudyCode), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(StudyCode), "Study Code")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property StudyCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(StudyCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A null or empty code is hidden in read-only mode.
                            If StudyCode = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StudyCode_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(StudyCode))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(StudyCode) + "_ToolTip", "Enter Study Code")
            Return _toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength caps StudyDsc at 50 characters in the editor.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public Overloads Property StudyDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(StudyDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StudyDsc
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of String)("StudyDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _oldValue As String = ItemModel.StudyDsc
                    If ChangePropertyValue(ItemModel.StudyDsc, Value, NameOf(StudyDsc)) = True Then
                        RaisePropertyChanged(NameOf(StudyDsc))
                    End If
                    PropertyModified(NameOf(StudyDsc), _oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property StudyDsc_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(StudyDsc), _labelDsc) = False Then
                ' The default label text is Study, the same as Study_Label, so both fields share a
                ' caption unless a user label or a language string tells them apart.
                Return XperiosLanguage.GetLanguageString(NameOf(StudyDsc), "Study")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property StudyDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(StudyDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A null or empty description is hidden in read-only mode.
                            If StudyDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StudyDsc_ToolTip As String
        Get
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(StudyDsc))
            ' The tooltip fallback also reuses the Study wording, under the key StudyDsc_ToolTip.
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(StudyDsc) + "_ToolTip", "Enter Study")
            Return _toolTip
        End Get
    End Property

    Public ReadOnly Property StudyStatus_Formatted As String
        Get
            Dim _formatted As String = ""
            ' A user format takes precedence. Otherwise the one-letter status code is mapped to
            ' display text here, without going through XperiosLanguage. For example, L gives Live,
            ' P gives Pending, and any other code gives an empty string.
            If Me.UserGetFormattedValue(NameOf(StudyStatus), _formatted) = False Then
                ' A null status returns an empty string before the Select Case is reached.
                If StudyStatus Is Nothing Then
                    Return ""
                End If
                Select Case StudyStatus
                    Case "L"
                        Return "Live"
                    Case "P"
                        Return "Pending"
                    Case Else
                        Return ""
                End Select
            End If
            Return _formatted
        End Get
    End Property

    ''' <summary>
    ''' MaxLength of 1 fits the single-letter codes decoded by StudyStatus_Formatted. The
    ''' design-mode value L formats as Live.
    ''' </summary>
    <VSEditor("tblStudy", "StudyStatus", MaxLength:=1)>
    Public Overloads Property StudyStatus As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "L"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StudyStatus
            ElseIf LKStudyViewModel IsNot Nothing Then
                Return LKStudyViewModel.GetValue(Of String)("StudyStatus")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' As with the other string columns, assigning Nothing leaves the model unchanged and
            ' raises nothing.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _oldValue As String = ItemModel.StudyStatus
                    If ChangePropertyValue(ItemModel.StudyStatus, Value, NameOf(StudyStatus)) = True Then
                        RaisePropertyChanged(NameOf(StudyStatus))
                        ' StudyStatus_Formatted depends on the code, so it is notified together
                        ' with it.
                        RaisePropertyChanged(NameOf(StudyStatus_Formatted))
                    End If
                    PropertyModified(NameOf(StudyStatus), _oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property StudyStatus_Label As String
        Get
            Dim _labelDsc As String = ""
            If Me.UserGetLabelDsc(NameOf(StudyStatus), _labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(StudyStatus), "Study Status")
            End If
            Return _labelDsc
        End Get
    End Property

    Public ReadOnly Property StudyStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(StudyStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A null or empty status is hidden in read-only mode. Unknown codes
                            ' still show, although their formatted text is empty.
                            If StudyStatus = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StudyStatus_Live_Visible As Boolean
        Get
            ' Visibility of the Live option is keyed by the literal name StudyStatus_Live, so user
            ' rules can hide a single status choice. Unlike the field-level checks, Notspecified
            ' shows the option whatever the ViewMode.
            Select Case Me.UserCodeCheckVisibility("StudyStatus_Live")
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

    Public ReadOnly Property StudyStatus_Pending_Visible As Boolean
        Get
            ' The Pending option follows the same rule under the key StudyStatus_Pending.
            Select Case Me.UserCodeCheckVisibility("StudyStatus_Pending")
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

    Public ReadOnly Property StudyStatus_ToolTip As String
        Get
            ' The tooltip falls back to the language key StudyStatus_ToolTip when no user tooltip
            ' is defined.
            Dim _toolTip As String = Me.UserDefinedToolTip(NameOf(StudyStatus))
            If _toolTip = "" Then Return XperiosLanguage.GetLanguageString(NameOf(StudyStatus) + "_ToolTip", "Enter Study Status")
            Return _toolTip
        End Get
    End Property

#End Region

End Class

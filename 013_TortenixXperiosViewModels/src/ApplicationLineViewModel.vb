' Wraps one application line record as a bindable view model: each field property reads and writes
' the matching property of the ApplicationLineModel held in ItemModel, and each field has
' companion properties for its label, formatted text, tooltip and visibility. A setter passes the
' new value through ChangePropertyValue and raises change notifications for the field and any
' values derived from it. It then marks the model, this item and, when attached, the parent
' collection as modified, and finally reports the old value through PropertyModified. Label,
' format, tooltip and visibility getters ask user-defined hooks first and fall back to built-in
' defaults. Nullable key fields add an _IsChecked switch that clears the key and, for some fields,
' selects the first available lookup entry.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.Linq
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Child collection of contact-consent view models that belong to this line.
    ''' </summary>
    Private _ApplicationLineContactConsentViewModelCollection As ApplicationLineContactConsentViewModelCollection
    ''' <summary>
    ''' Lists of lookup view models, one list per lookup type, for the key fields below to choose
    ''' from.
    ''' </summary>
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Private m_GenderLK As List(Of LKGenderViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    ''' <summary>
    ''' Selected lookup entry for each key field. Each name joins the field name and the lookup
    ''' type, and matches the notification names raised by the setters, such as
    ''' ActivityRate_ActivityRateLK.
    ''' </summary>
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel
    Private m_Bursary1_BursaryLK As LKBursaryViewModel
    Private m_Bursary2_BursaryLK As LKBursaryViewModel
    Private m_Contact1ID_ContactLK As LKContactViewModel
    Private m_Contact2ID_ContactLK As LKContactViewModel
    Private m_InvoiceLineTransID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Private m_ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
    Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Private m_ExamSessionTimeSlot_ExamSessionTimeSlotLK As LKExamSessionTimeSlotViewModel
    Private m_Gender_GenderLK As LKGenderViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_HireInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_MedicalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_PupilID_PupilLK As LKPupilViewModel
    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_Subject_SubjectLK As LKSubjectViewModel
    Private m_TransferedFrom_TuitionApplicantLK As LKTuitionApplicantViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel


    ''' <summary>
    ''' Returns the Parent (ApplicationLineViewModelCollection)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows ReadOnly Property ParentCollection() As ApplicationLineViewModelCollection
        Get
            ' Casts the base class's untyped parent collection to
            ' ApplicationLineViewModelCollection. The setters use it to flag the parent as
            ' modified, and they read it only while Attached is True.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' The ItemModel (ApplicationLineModel) object for this ApplicationLineViewModel
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property ItemModel() As ApplicationLineModel
        Get
            ' The model lives in the base class's ItemModelBase. This Shadows property only gives
            ' it the ApplicationLineModel type, so both names always refer to the same object.
            Return ItemModelBase
        End Get
        Set(value As ApplicationLineModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistCost (Datatype: System.Decimal)
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Formatted() As String
        Get
            ' strValue starts empty and is filled by the user hook when one handles this field.
            Dim strValue As String = ""
            ' The currency format is used only when UserGetFormattedValue returns False. The {0:c}
            ' format follows the current culture, so 12.5 shows as £12.50 under en-GB.
            If Not UserGetFormattedValue("AccompanistCost", strValue) Then
                strValue = String.Format("{0:c}", AccompanistCost)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' [---------- EXTENDED INFORMATION ----------]
    ''' </summary>
    <VSEditor("tblApplicationLine", "AccompanistCost")> _
    Public Property AccompanistCost() As Decimal
        Get
            ' In the designer no model exists, so a fixed sample amount of 1 is shown instead.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AccompanistCost
            Else
                ' Nothing converts to 0 for a Decimal, so a view model without a model reads as a
                ' zero cost.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' Without a model the assignment is ignored, and nothing is flagged or reported.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue writes the model, so
                ' PropertyModified can report what the field held before the edit.
                Dim OldValue As Decimal = ItemModel.AccompanistCost
                ' Notifications are raised only when ChangePropertyValue returns True. _Formatted
                ' is raised too because its text is derived from this amount.
                If ChangePropertyValue(ItemModel.AccompanistCost, value, "AccompanistCost") Then
                    RaisePropertyChanged("AccompanistCost")
                    RaisePropertyChanged("AccompanistCost_Formatted")
                End If
                ' These steps run even when the value did not change, so assigning the same amount
                ' still marks the model, the item and the parent as modified and still calls
                ' PropertyModified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it.
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AccompanistCost", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistCost (Datatype: Decimal)
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Label() As String
        Get
            Dim strValue As String = ""
            ' A label from UserGetLabelDsc wins. Otherwise the language table is queried with the
            ' property name as key and the English text as fallback.
            If Not UserGetLabelDsc("AccompanistCost", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistCost (Datatype: Decimal)
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Visible() As Boolean
        Get
            ' User code can force the field hidden or visible. Under the default rule, View mode
            ' hides a zero amount while other modes always show the field. Any enum value not
            ' listed falls through to False.
            Select Case UserCodeCheckVisibility("AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyDefault
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, an AccompanistCost of 0 on a read-only screen hides the
                        ' field, while 0.01 shows it.
                        If AccompanistCost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistCost (Datatype: Decimal)
    ''' </summary>
    Public ReadOnly Property AccompanistCost_ToolTip() As String
        Get
            ' The tooltip comes only from user definitions; when none is defined the result is an
            ' empty string.
            Dim strValue As String = UserDefinedToolTip("AccompanistCost")
            If strValue = "" Then
                strValue = ""
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' [---------- EXTENDED INFORMATION ----------]
    ''' </summary>
    <VSEditor("tblApplicationLine", "AccompanistRequired")> _
    Public Property AccompanistRequired() As Boolean
        Get
            ' The design-time sample for this flag is False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AccompanistRequired
            Else
                ' Nothing converts to False for a Boolean, so a view model without a model reads
                ' as not required.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.AccompanistRequired
                ' A flag has no formatted companion, so only the field itself is notified.
                If ChangePropertyValue(ItemModel.AccompanistRequired, value, "AccompanistRequired") Then
                    RaisePropertyChanged("AccompanistRequired")
                End If
                ' As with the other setters, the modified flags and PropertyModified run whether
                ' or not the value changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AccompanistRequired", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistRequired (Datatype: System.Boolean)
    ''' </summary>
    Public ReadOnly Property AccompanistRequired_Label() As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AccompanistRequired", strValue) Then
                ' With no user label and no language entry, the label reads "Accompanist
                ' Required".
                strValue = XperiosLanguage.GetLanguageString("AccompanistRequired", "Accompanist Required")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistRequired (Datatype: Boolean)
    ''' </summary>
    Public ReadOnly Property AccompanistRequired_Visible() As Boolean
        Get
            ' Unlike the amount fields, the default rule shows this flag in every view mode, so
            ' False is still displayed on read-only screens.
            Select Case UserCodeCheckVisibility("AccompanistRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyDefault
                    Dim intViewMode As TortenixCoreEnums.ViewModeEnum = ViewMode()
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistRequired (Datatype: Boolean)
    ''' </summary>
    Public ReadOnly Property AccompanistRequired_ToolTip() As String
        Get
            ' Same user-only tooltip lookup as the other fields.
            Dim strValue As String = UserDefinedToolTip("AccompanistRequired")
            If strValue = "" Then
                strValue = ""
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistVATValue (Datatype: System.Decimal)
    ''' </summary>
    Public ReadOnly Property AccompanistVATValue_Formatted() As String
        Get
            ' Same hook-then-currency pattern as AccompanistCost_Formatted, applied to the VAT
            ' amount.
            Dim strValue As String = ""
            If Not UserGetFormattedValue("AccompanistVATValue", strValue) Then
                strValue = String.Format("{0:c}", AccompanistVATValue)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' [---------- EXTENDED INFORMATION ----------]
    ''' </summary>
    <VSEditor("tblApplicationLine", "AccompanistVATValue")> _
    Public Property AccompanistVATValue() As Decimal
        Get
            ' Design mode returns a sample VAT amount of 1 without touching any model.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AccompanistVATValue
            Else
                ' With no model this reads as 0, which the visibility rule below treats as empty
                ' in View mode.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.AccompanistVATValue
                ' Both the raw value and its formatted text are notified, because bound controls
                ' may show either one.
                If ChangePropertyValue(ItemModel.AccompanistVATValue, value, "AccompanistVATValue") Then
                    RaisePropertyChanged("AccompanistVATValue")
                    RaisePropertyChanged("AccompanistVATValue_Formatted")
                End If
                ' The modified flags are set even for an unchanged value, in the same order as the
                ' other setters.
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AccompanistVATValue", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistVATValue (Datatype: Decimal)
    ''' </summary>
    Public ReadOnly Property AccompanistVATValue_Label() As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AccompanistVATValue", strValue) Then
                ' The default English label keeps the property's spacing as "Accompanist
                ' VATValue".
                strValue = XperiosLanguage.GetLanguageString("AccompanistVATValue", "Accompanist VATValue")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistVATValue (Datatype: Decimal)
    ''' </summary>
    Public ReadOnly Property AccompanistVATValue_Visible() As Boolean
        Get
            ' Same visibility rule as AccompanistCost: in View mode a zero VAT amount is hidden,
            ' and edit modes always show it.
            Select Case UserCodeCheckVisibility("AccompanistVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyDefault
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If AccompanistVATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AccompanistVATValue (Datatype: Decimal)
    ''' </summary>
    Public ReadOnly Property AccompanistVATValue_ToolTip() As String
        Get
            ' Returns whatever user tooltip is defined for this field, and otherwise an empty
            ' string.
            Dim strValue As String = UserDefinedToolTip("AccompanistVATValue")
            If strValue = "" Then
                strValue = ""
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' [---------- COMPULSORY FIELDS ----------]
    ''' </summary>
    <VSEditor("tblApplicationLine", "ActivityCode", MaxLength:=30)> _
    Public Property ActivityCode() As String
        Get
            ' In the designer a placeholder string is shown. The VSEditor attribute declares a
            ' maximum length of 30, which the setter does not check.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityCode
            Else
                ' Without a model the getter returns Nothing rather than an empty string.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Unlike the numeric setters, a Nothing value is ignored. The code cannot be set back
            ' to Nothing through this property, but an empty string is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ActivityCode
                ' ChangePropertyValue decides whether the stored code actually changed, and only
                ' then is ActivityCode notified.
                If ChangePropertyValue(ItemModel.ActivityCode, value, "ActivityCode") Then
                    RaisePropertyChanged("ActivityCode")
                End If
                ' The model and the modification flags are updated even when the new code equals
                ' the old one.
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivityCode", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for ActivityCode (Datatype: System.String)
    ''' </summary>
    Public ReadOnly Property ActivityCode_Label() As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ActivityCode", strValue) Then
                ' The fallback label is "Activity Code" when no user or language entry exists.
                strValue = XperiosLanguage.GetLanguageString("ActivityCode", "Activity Code")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for ActivityCode (Datatype: String)
    ''' </summary>
    Public ReadOnly Property ActivityCode_Visible() As Boolean
        Get
            ' User code can force visibility. Under the default rule, View mode hides the field
            ' when the code is empty.
            Select Case UserCodeCheckVisibility("ActivityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyDefault
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so both a missing code
                        ' and an empty code hide the field in View mode.
                        If ActivityCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for ActivityCode (Datatype: String)
    ''' </summary>
    Public ReadOnly Property ActivityCode_ToolTip() As String
        Get
            ' Same user-only tooltip lookup as the other fields.
            Dim strValue As String = UserDefinedToolTip("ActivityCode")
            If strValue = "" Then
                strValue = ""
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' [---------- COMPULSORY FIELDS ----------]
    ''' </summary>
    <VSEditor("tblApplicationLine", "ActivityDsc", MaxLength:=100)> _
    Public Property ActivityDsc() As String
        Get
            ' The design-time placeholder is shown instead of model data. The VSEditor attribute
            ' declares a maximum length of 100, which is not checked here.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here as well, so a description can be emptied but not set to
            ' Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ActivityDsc
                If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                    RaisePropertyChanged("ActivityDsc")
                End If
                ' The modified flags follow the same order as the other setters: model, parent
                ' collection if attached, item, then PropertyModified.
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivityDsc", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for ActivityDsc (Datatype: System.String)
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ActivityDsc", strValue) Then
                ' The fallback label is the shorter "Activity", not a spaced form of the property
                ' name.
                strValue = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for ActivityDsc (Datatype: String)
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyDefault
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty here, so a missing description is
                        ' hidden in View mode.
                        If ActivityDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for ActivityDsc (Datatype: String)
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            ' Same user-only tooltip lookup as the other fields.
            Dim strValue As String = UserDefinedToolTip("ActivityDsc")
            If strValue = "" Then
                strValue = ""
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' May be Nullable. [Foreign Key]  {LKServiceType.ActivityID}
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "ActivityID")> _
    Public Property ActivityID() As Nullable(Of Guid)
        Get
            ' In the designer a fixed Guid is returned, so bindings see a key rather than an empty
            ' value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The model's key is returned only when it holds one. Otherwise the getter reaches
                ' the final line and returns an empty Nullable(Of Guid).
                If ItemModel.ActivityID IsNot Nothing Then
                    Return ItemModel.ActivityID
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.ActivityID
                ' Nothing is a valid value here and clears the key, unlike the string setters,
                ' which ignore Nothing.
                If ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") Then
                    RaisePropertyChanged("ActivityID")
                    ' ActivityID_Visible is notified too, because its View-mode result depends on
                    ' whether a key is set.
                    RaisePropertyChanged("ActivityID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivityID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for ActivityID (Datatype: System.Guid)
    ''' </summary>
    Public ReadOnly Property ActivityID_Label() As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ActivityID", strValue) Then
                ' The fallback label is "Activity ID".
                strValue = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for ActivityID (Datatype: Nullable(Of Guid))
    ''' </summary>
    Public Property ActivityID_IsChecked() As Boolean
        Get
            ' The box reads as checked exactly when a key is present.
            Return ActivityID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' HasValue on the nullable key records whether the box was checked before this
            ' assignment.
            Dim OldValue As Boolean = ActivityID.HasValue
            ' Unchecking clears the key through the ActivityID setter, so the normal change
            ' tracking runs. Checking leaves the key alone, so the box reads back as unchecked
            ' until a key is set elsewhere.
            If value = False Then
                ActivityID = Nothing
            End If
            ' These notifications and PropertyModified run on every assignment, including one that
            ' changed nothing.
            RaisePropertyChanged("ActivityID_IsChecked")
            RaisePropertyChanged("ActivityID_Visible")
            PropertyModified("ActivityID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for ActivityID (Datatype: Nullable(Of Guid))
    ''' </summary>
    Public ReadOnly Property ActivityID_Visible() As Boolean
        Get
            ' In View mode the field is hidden while no key is set; edit modes always show it
            ' unless user code decides otherwise.
            Select Case UserCodeCheckVisibility("ActivityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyDefault
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for ActivityID (Datatype: Guid)
    ''' </summary>
    Public ReadOnly Property ActivityID_ToolTip() As String
        Get
            ' Same user-only tooltip lookup as the other fields.
            Dim strValue As String = UserDefinedToolTip("ActivityID")
            If strValue = "" Then
                strValue = ""
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' May be Nullable. [Foreign Key]  {LKActivityRate.ActivityRateID}
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "ActivityRate")> _
    Public Property ActivityRate() As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid instead of reading a model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An empty key falls through to the final Nothing.
                If ItemModel.ActivityRate IsNot Nothing Then
                    Return ItemModel.ActivityRate
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.ActivityRate
                ' The key is written through ChangePropertyValue, so notifications follow only a
                ' real change.
                If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                    ' The selected-lookup property is notified as well, so a bound picker shows
                    ' the entry that matches the new key.
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ' Change tracking runs after every assignment, including one that leaves the key
                ' unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivityRate", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for ActivityRate (Datatype: System.Guid)
    ''' </summary>
    Public ReadOnly Property ActivityRate_Label() As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ActivityRate", strValue) Then
                ' The fallback label is "Activity Rate".
                strValue = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for ActivityRate (Datatype: Nullable(Of Guid))
    ''' </summary>
    Public Property ActivityRate_IsChecked() As Boolean
        Get
            ' The box is checked exactly when ActivityRate holds a key.
            Return ActivityRate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ActivityRate.HasValue
            ' Unchecking clears the key through the ActivityRate setter, so its notifications and
            ' tracking run.
            If value = False Then
                ActivityRate = Nothing
            Else
                ' If no rates are available, checking shows a message and leaves the key empty, so
                ' the box still reads as unchecked.
                If AvailableActivityRateLK.Count = 0 Then
                    ' With the default label the message title is "Select Activity Rate".
                    DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' Otherwise the first available rate becomes the selected lookup entry, and
                    ' the picker is notified again.
                    ActivityRate_ActivityRateLK = AvailableActivityRateLK.Item(0)
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
            End If
            ' The box state and the visibility are re-raised whichever branch ran, so bound
            ' controls re-read both.
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            PropertyModified("ActivityRate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for ActivityRate (Datatype: Nullable(Of Guid))
    ''' </summary>
    Public ReadOnly Property ActivityRate_Visible() As Boolean
        Get
            ' The default rule hides an empty rate in View mode and shows the field in edit modes.
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyDefault
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityRate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for ActivityRate (Datatype: Guid)
    ''' </summary>
    Public ReadOnly Property ActivityRate_ToolTip() As String
        Get
            ' Same user-only tooltip lookup as the other fields.
            Dim strValue As String = UserDefinedToolTip("ActivityRate")
            If strValue = "" Then
                strValue = ""
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' May be Nullable. [Foreign Key]  {LKTortenixForm.TortenixFormID}
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "AdditionalInformationForm")> _
    Public Property AdditionalInformationForm() As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid so bindings see a key.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The form key is returned only when one is stored; otherwise the getter returns
                ' Nothing.
                If ItemModel.AdditionalInformationForm IsNot Nothing Then
                    Return ItemModel.AdditionalInformationForm
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.AdditionalInformationForm
                ' Notifications, including the selected-form lookup, are raised only when the key
                ' actually changes.
                If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
                ' The model, the parent and the item are flagged even when the same key is
                ' assigned again.
                ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AdditionalInformationForm", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for AdditionalInformationForm (Datatype: System.Guid)
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", strValue) Then
                ' The fallback label is "Additional Information Form".
                strValue = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AdditionalInformationForm (Datatype: Nullable(Of Guid))
    ''' </summary>
    Public Property AdditionalInformationForm_IsChecked() As Boolean
        Get
            ' The box is checked exactly when a form key is stored.
            Return AdditionalInformationForm IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old checked state is taken from HasValue before any change, for
            ' PropertyModified.
            Dim OldValue As Boolean = AdditionalInformationForm.HasValue
            If value = False Then
                ' Unchecking clears the form key through the AdditionalInformationForm setter.
                AdditionalInformationForm = Nothing
            Else
                ' With no forms available, checking shows a message and selects nothing, so the
                ' box stays unchecked.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' Checking the box picks the first form in AvailableTortenixFormLK, so the
                    ' order of that list decides the default form.
                    AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK.Item(0)
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If
            ' The box state and the visibility are notified after either branch.
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified("AdditionalInformationForm_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Property Handler for AdditionalInformationForm (Datatype: Nullable(Of Guid))
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Visible() As Boolean
        Get
            ' The default rule hides an unset form in View mode and shows the field otherwise,
            ' unless user code forces a result.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyDefault
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AdditionalInformationForm (Datatype: Guid)
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            ' Same user-only tooltip lookup as the other fields.
            Dim strValue As String = UserDefinedToolTip("AdditionalInformationForm")
            If strValue = "" Then
                strValue = ""
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Property Handler for AdditionalInformationXML (Datatype: System.String)
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML_Formatted() As String
        Get
            Dim strValue As String = ""
            ' A user hook can supply the display text. Otherwise the stored XML is passed to
            ' CoreFunctions.FormatXMLContent and its result is shown.
            If Not UserGetFormattedValue("AdditionalInformationXML", strValue) Then
                strValue = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
            End If
            Return strValue
        End Get
    End Property

End Class

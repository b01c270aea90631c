' Presents an exam-session applicant record to the user interface as bindable properties. Each
' value has label and tooltip companions, and some also have visibility or formatted-text
' companions. Reads use the typed ItemModel when one is set, otherwise the
' LKExamSessionApplicantViewModel lookup by column name, and in designer mode a fixed sample
' value. Writes reach ItemModel only: each setter keeps the old value, applies the new one through
' ChangePropertyValue, notifies the property and its dependent companions, flags the model, the
' attached parent collection and this view model as modified, then reports the change to
' PropertyModified. Members marked Overrides replace PupilActivityViewModel ones, so code holding
' the base type sees this record's values.
Option Explicit On
Option Strict On
Option Infer On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Local Properties"
    ''' <summary>
    ''' Typed view of the shared ItemModelBase slot. DirectCast throws InvalidCastException if that
    ''' slot holds a model of another type, and an empty slot reads back as Nothing, which every
    ''' getter below checks before trying the lookup view model.
    ''' </summary>
    Public Property ItemModel As ExamSessionApplicantModel
        Get
            Return DirectCast(ItemModelBase, ExamSessionApplicantModel)
        End Get
        Set(value As ExamSessionApplicantModel)
            ' Storing through ItemModelBase keeps a single backing reference, so the base class
            ' and this typed property read the same model.
            ItemModelBase = value
        End Set
    End Property

#End Region
#Region "AccompanistCost"
    ''' <summary>
    ''' A user formatting hook is tried first. Only when it reports False is the amount formatted
    ''' with the current culture's currency pattern, so 12.5 becomes 12.50 with that culture's
    ''' currency symbol.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Formatted As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetFormattedValue("AccompanistCost", strResult) = False) Then strResult = String.Format("{0:c}", AccompanistCost)
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Tags the property with its table and column names for VSEditor; the string columns further
    ''' down also carry MaxLength 256.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AccompanistCost")>
    Public Property AccompanistCost As Decimal
        Get
            ' Designer mode is checked before any model, so design surfaces get a non-zero sample
            ' amount even when nothing is loaded.
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            ' Source order matters: a loaded model always wins, and the lookup view model is read
            ' only when no model is attached.
            If ItemModel IsNot Nothing Then Return ItemModel.AccompanistCost
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("AccompanistCost")
            ' With neither source, Nothing converts to the Decimal default, so the getter yields
            ' 0, which the View-mode visibility rule below treats as empty.
            Return Nothing
        End Get
        Set(value As Decimal)
            ' Assignments are dropped when no ItemModel is set; the lookup view model that the
            ' getter can read from is never written.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the pre-change amount rather than the new one.
                Dim original As Decimal = ItemModel.AccompanistCost
                ' Notifications fire only when ChangePropertyValue returns True. The formatted
                ' companion is notified too, so its currency text is re-read along with the
                ' number.
                If ChangePropertyValue(ItemModel.AccompanistCost, value, "AccompanistCost") Then
                    RaisePropertyChanged("AccompanistCost")
                    RaisePropertyChanged("AccompanistCost_Formatted")
                End If
                ' The modified flags below are set whether or not ChangePropertyValue reported a
                ' change, so assigning the same amount still marks the record, its collection and
                ' this view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached is true.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("AccompanistCost", original, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, the text it leaves in strResult is used. Otherwise the
    ''' language string keyed by the property name is used, with the English caption as its default.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("AccompanistCost", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' User code decides first: Hide and Show are final, and only Notspecified falls through to the
    ''' view-mode rule. Any other enum value leaves the initial False and hides the field.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Visible As Boolean
        Get
            Dim blnResult As Boolean = False
            Select Case Me.UserCodeCheckVisibility("AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : blnResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : blnResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty amount is hidden: a cost of 0 gives False and 25.00
                    ' gives True. In every other mode the field is shown whatever its value.
                    Select Case ViewMode
                        Case XperiosViewMode.View
                            If AccompanistCost = 0 Then blnResult = False Else blnResult = True
                        Case Else : blnResult = True
                    End Select
            End Select
            Return blnResult
        End Get
    End Property

    Public ReadOnly Property AccompanistCost_ToolTip As String
        Get
            ' A user-defined tooltip wins. An empty result falls back to the language string keyed
            ' with the _ToolTip suffix; VB's = treats Nothing as equal to "", so a Nothing result
            ' falls back too.
            Dim strToolTip As String = UserDefinedToolTip("AccompanistCost")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("AccompanistCost_ToolTip", "Enter Accompanist Cost")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "AccompanistRequired"
    <VSEditor("tblExamSessionApplicant", "AccompanistRequired")>
    Public Property AccompanistRequired As Boolean
        Get
            ' Boolean field following the same read order. With no model or lookup source, the
            ' Nothing at the end becomes False.
            If Bootstrapper.IsDesignMode Then Return CBool(False)
            If ItemModel IsNot Nothing Then Return ItemModel.AccompanistRequired
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Boolean)("AccompanistRequired")
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Unlike the string setters, there is no Nothing guard here because a Boolean always
            ' carries a value.
            If ItemModel IsNot Nothing Then
                Dim original As Boolean = ItemModel.AccompanistRequired
                ' No formatted companion exists for this flag, so only the property itself is
                ' notified.
                If ChangePropertyValue(ItemModel.AccompanistRequired, value, "AccompanistRequired") Then
                    RaisePropertyChanged("AccompanistRequired")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("AccompanistRequired", original, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AccompanistRequired_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("AccompanistRequired", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("AccompanistRequired", "Accompanist Required")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so when user code leaves visibility Notspecified the lone Case
    ''' Else shows the field in every view mode, View included.
    ''' </summary>
    Public ReadOnly Property AccompanistRequired_Visible As Boolean
        Get
            Dim blnResult As Boolean = False
            Select Case Me.UserCodeCheckVisibility("AccompanistRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : blnResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : blnResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : blnResult = True
                    End Select
            End Select
            Return blnResult
        End Get
    End Property

    Public ReadOnly Property AccompanistRequired_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("AccompanistRequired")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("AccompanistRequired_ToolTip", "Enter Accompanist Required")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "AdditionalInformationForm"
    ''' <summary>
    ''' Overrides the base activity's form reference, so callers typed as PupilActivityViewModel
    ''' read and write this applicant's value.
    ''' </summary>
    Public Overrides Property AdditionalInformationForm As Guid?
        Get
            ' Designer mode returns a fixed parsed Guid, giving design surfaces a value without a
            ' model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            ' Both branches of the If yield the model's own nullable value, so a model with no
            ' form returns an empty Guid? rather than throwing.
            If ItemModel IsNot Nothing Then Return If(ItemModel.AdditionalInformationForm.HasValue, ItemModel.AdditionalInformationForm, Nothing)
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is accepted by this setter, so clearing the form reference is written
            ' through to the model.
            If ItemModel IsNot Nothing Then
                Dim original As Guid? = ItemModel.AdditionalInformationForm
                If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    ' Besides the property, the _Visible and _AdditionalInformationFormLK
                    ' companions are notified, so bindings to them re-read after the reference
                    ' changes.
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_AdditionalInformationFormLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified gets the nullable original, which may be empty when the form is
                ' first assigned.
                Me.PropertyModified("AdditionalInformationForm", original, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim strResult As String = ""
            ' Same label fallback as the other fields; overriding the base member lets an
            ' applicant-specific user description replace the generic activity caption.
            If (Me.UserGetLabelDsc("AdditionalInformationForm", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("AdditionalInformationForm")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "AdditionalInformationXML"
    ''' <summary>
    ''' String-valued override whose getter follows the usual model, lookup, Nothing order, so with
    ''' no source callers receive Nothing.
    ''' </summary>
    Public Overrides Property AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.AdditionalInformationXML
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored before any model check, so this field can be emptied only by
            ' assigning an empty string, never by assigning Nothing.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim original As String = ItemModel.AdditionalInformationXML
                If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                    RaisePropertyChanged("AdditionalInformationXML")
                    ' The _Formatted companion is notified together with the raw text, so a
                    ' display of derived text stays in step.
                    RaisePropertyChanged("AdditionalInformationXML_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' As in every setter, the modified flags and PropertyModified run even when the
                ' new text equals the old.
                Me.PropertyModified("AdditionalInformationXML", original, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("AdditionalInformationXML", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("AdditionalInformationXML")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("AdditionalInformationXML_ToolTip", "Enter Additional Information XML")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "ApplicantsTeacherEmail"
    ''' <summary>
    ''' MaxLength:=256 is recorded on the attribute only; this setter performs no length check of
    ''' its own.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicantsTeacherEmail", MaxLength:=256)>
    Public Property ApplicantsTeacherEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicantsTeacherEmail Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicantsTeacherEmail
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of String)("ApplicantsTeacherEmail")
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the stored email untouched and raises no notification.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim original As String = ItemModel.ApplicantsTeacherEmail
                If ChangePropertyValue(ItemModel.ApplicantsTeacherEmail, value, "ApplicantsTeacherEmail") Then
                    RaisePropertyChanged("ApplicantsTeacherEmail")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ApplicantsTeacherEmail", original, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplicantsTeacherEmail_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("ApplicantsTeacherEmail", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherEmail_Visible As Boolean
        Get
            Dim blnResult As Boolean = False
            Select Case Me.UserCodeCheckVisibility("ApplicantsTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : blnResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : blnResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.View
                            ' In View mode a blank email is hidden. Because VB's = treats Nothing
                            ' as "", a value missing from both sources is hidden as well, while
                            ' any non-empty address is shown.
                            If ApplicantsTeacherEmail = "" Then blnResult = False Else blnResult = True
                        Case Else : blnResult = True
                    End Select
            End Select
            Return blnResult
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherEmail_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ApplicantsTeacherEmail")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail_ToolTip", "Enter Applicants Teacher Email")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "ApplicantsTeacherName"
    <VSEditor("tblExamSessionApplicant", "ApplicantsTeacherName", MaxLength:=256)>
    Public Property ApplicantsTeacherName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicantsTeacherName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicantsTeacherName
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of String)("ApplicantsTeacherName")
            Return Nothing
        End Get
        Set(value As String)
            ' As with the email, Nothing is ignored, so a bound control that pushes Nothing cannot
            ' clear the stored name.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim original As String = ItemModel.ApplicantsTeacherName
                If ChangePropertyValue(ItemModel.ApplicantsTeacherName, value, "ApplicantsTeacherName") Then
                    RaisePropertyChanged("ApplicantsTeacherName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ApplicantsTeacherName", original, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplicantsTeacherName_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("ApplicantsTeacherName", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherName_Visible As Boolean
        Get
            Dim blnResult As Boolean = False
            Select Case Me.UserCodeCheckVisibility("ApplicantsTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : blnResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : blnResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.View
                            ' In View mode the field shows only when a name is present; an empty
                            ' or missing name gives False. Edit-style modes always show it.
                            If ApplicantsTeacherName = "" Then blnResult = False Else blnResult = True
                        Case Else : blnResult = True
                    End Select
            End Select
            Return blnResult
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherName_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ApplicantsTeacherName")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ApplicantsTeacherName_ToolTip", "Enter Applicants Teacher Name")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "ApplicationDateTime"
    Public Overrides Property ApplicationDateTime As Date
        Get
            ' CDate parses the sample text under the current culture's rules, and the result is
            ' used only in designer mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicationDateTime
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Date)("ApplicationDateTime")
            ' With no model and no lookup source, Nothing converts to the Date default of 1
            ' January 0001 rather than an empty value.
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim original As Date = ItemModel.ApplicationDateTime
                ' A Date change also notifies ApplicationDateTime_Formatted, so bindings to the
                ' derived display text re-read.
                If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                    RaisePropertyChanged("ApplicationDateTime")
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ApplicationDateTime", original, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("ApplicationDateTime", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ApplicationDateTime")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ApplicationDateTime_ToolTip", "Enter Application Date Time")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "ApplicationRef"
    ''' <summary>
    ''' Overrides the base reference string; reads and writes follow the same string pattern as the
    ''' teacher fields, including ignoring Nothing on assignment.
    ''' </summary>
    Public Overrides Property ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ApplicationRef
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of String)("ApplicationRef")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim original As String = ItemModel.ApplicationRef
                ' Only the property itself is notified on a change; no derived companion is raised
                ' for the reference.
                If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                    RaisePropertyChanged("ApplicationRef")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ApplicationRef", original, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property ApplicationRef_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("ApplicationRef", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationRef_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ApplicationRef")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ApplicationRef_ToolTip", "Enter Application Ref")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Booker"
    ''' <summary>
    ''' Nullable reference to the booker, overriding the base member; an empty value means no booker
    ''' is recorded.
    ''' </summary>
    Public Overrides Property Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            ' The If returns the model's nullable value unchanged in both branches, so an unset
            ' booker reads as an empty Guid?.
            If ItemModel IsNot Nothing Then Return If(ItemModel.Booker.HasValue, ItemModel.Booker, Nothing)
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Booker")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim original As Guid? = ItemModel.Booker
                ' A changed booker also notifies Booker_Visible and Booker_BookerLK, so lookup and
                ' visibility bindings refresh together.
                If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                    RaisePropertyChanged("Booker")
                    RaisePropertyChanged("Booker_Visible")
                    RaisePropertyChanged("Booker_BookerLK")
                End If
                ItemModel.MarkAsModified()
                ' The attached check keeps a detached view model from flagging a collection it no
                ' longer belongs to.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Booker", original, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Booker_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("Booker", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property Booker_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Booker")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Booker_ToolTip", "Enter Booker")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Bursary1"
    ''' <summary>
    ''' First bursary reference, stored as a nullable key on the model and overriding the base
    ''' member.
    ''' </summary>
    Public Overrides Property Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            If ItemModel IsNot Nothing Then Return If(ItemModel.Bursary1.HasValue, ItemModel.Bursary1, Nothing)
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Bursary1")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim original As Guid? = ItemModel.Bursary1
                ' Notifies the _Visible and _Bursary1LK companions along with the property when
                ' ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then
                    RaisePropertyChanged("Bursary1")
                    RaisePropertyChanged("Bursary1_Visible")
                    RaisePropertyChanged("Bursary1_Bursary1LK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' The captured original, possibly empty, is what PropertyModified records as the
                ' previous bursary.
                Me.PropertyModified("Bursary1", original, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Bursary1_Label As String
        Get
            Dim strResult As String = ""
            If (Me.UserGetLabelDsc("Bursary1", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Bursary1")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Bursary1_ToolTip", "Enter Bursary 1")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Bursary1Amt"
    ''' <summary>
    ''' Amount linked to the first bursary. No check here ties it to Bursary1, so an amount can be
    ''' stored with no bursary set.
    ''' </summary>
    Public Overrides Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary1Amt
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("Bursary1Amt")
            ' Nothing converts to 0 for Decimal, so a view model with no source reports a zero
            ' bursary amount.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim original As Decimal = ItemModel.Bursary1Amt
                ' Notifies Bursary1Amt_Formatted as well, so currency text bound to the amount
                ' refreshes with it.
                If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                    RaisePropertyChanged("Bursary1Amt")
                    RaisePropertyChanged("Bursary1Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Bursary1Amt", original, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim strResult As String = ""
            ' Falls back to the language string keyed Bursary1Amt, with the spaced English caption
            ' as its default.
            If (Me.UserGetLabelDsc("Bursary1Amt", strResult) = False) Then strResult = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            ' UserDefinedToolTip is consulted first, so a configured tooltip replaces the generic
            ' prompt for this amount.
            Dim strToolTip As String = UserDefinedToolTip("Bursary1Amt")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Bursary1Amt_ToolTip", "Enter Bursary 1 Amt")
            Return strToolTip
        End Get
    End Property
#End Region
#Region "Bursary2"
    ''' <summary>
    ''' Second bursary reference, following the same nullable read and write rules as Bursary1.
    ''' </summary>
    Public Overrides Property Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            If ItemModel IsNot Nothing Then Return If(ItemModel.Bursary2.HasValue, ItemModel.Bursary2, Nothing)
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Bursary2")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim original As Guid? = ItemModel.Bursary2
                ' Changing this reference notifies its _Visible and _Bursary2LK companions along
                ' with the property.
                If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then
                    RaisePropertyChanged("Bursary2")
                    RaisePropertyChanged("Bursary2_Visible")
                    RaisePropertyChanged("Bursary2_Bursary2LK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified runs last, after every modified flag has been set, so it
                ' receives the old Bursary2 value while the model already holds the new one.
                Me.PropertyModified("Bursary2", original, True)
            End If
        End Set
    End Property
#End Region
End Class

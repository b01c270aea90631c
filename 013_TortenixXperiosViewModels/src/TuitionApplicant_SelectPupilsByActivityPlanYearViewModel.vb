' Wraps one row of a pupil-selection list in a bindable view model. Each field property reads from
' and writes to a typed model held in the base class's ItemModelBase, and returns placeholder text
' or fixed sample values in design mode. Each field also has label, tooltip and visibility
' companions, plus formatted text for dates and a checkbox for nullable fields. Every field setter
' follows one order: store through ChangePropertyValue, raise notifications only when it reports a
' change, mark the model modified, flag an attached parent collection, flag this item, then record
' the old value through PropertyModified. Companions first ask a user hook in the base class and
' use built-in defaults only when the hook supplies nothing.
Option Strict On
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of the selection list. Attached, Modified, ViewMode, ItemTypeDsc and the User* hooks
''' used throughout are not declared here, so they come through ListItemBaseViewModel.
''' </summary>
Public Class TuitionApplicant_SelectPupilsByActivityPlanYearViewModel
    Inherits ListItemBaseViewModel

#Region "Constructors and independent methods"
    ''' <summary>
    ''' Typed view of ParentListCollection. It is Nothing when no parent was stored, as happens in
    ''' design mode, and CType throws InvalidCastException if the stored collection is of another
    ''' type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TuitionApplicant_SelectPupilsByActivityPlanYearViewModelCollection
        Get
            ' Every call to this property re-casts the base field, so it reflects any later change
            ' to ParentListCollection.
            Return CType(ParentListCollection, TuitionApplicant_SelectPupilsByActivityPlanYearViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed access to ItemModelBase. Every field property below checks this for Nothing, so a view
    ''' model without a model returns Nothing from its getters and silently ignores writes.
    ''' </summary>
    Public Property ItemModel As TuitionApplicant_SelectPupilsByActivityPlanYearModel
        Get
            ' CType on the base reference yields Nothing when no model has been assigned yet.
            Return CType(ItemModelBase, TuitionApplicant_SelectPupilsByActivityPlanYearModel)
        End Get
        Set(value As TuitionApplicant_SelectPupilsByActivityPlanYearModel)
            ' Assigning only replaces the model reference and raises no change notifications, so
            ' bound controls keep showing old values until something re-reads them.
            ItemModelBase = value
        End Set
    End Property
    ''' <summary>
    ''' Attach decides whether the new item registers itself in the parent's VmList. Only attached
    ''' items push their edits up through ParentCollection.Modified.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_SelectPupilsByActivityPlanYearViewModelCollection, Attach As Boolean)
        ' In design mode no parent is stored and nothing is attached, so ParentCollection and both
        ' parent view model properties return Nothing there.
        If Not Bootstrapper.IsDesignMode Then
            '-- Set Parent Collection
            ParentListCollection = ParentCollection

            '-- Create / Attach Model
            Attached = Attach
            ' Me.ParentCollection is the typed property reading back the value stored two lines
            ' earlier, so ParentListCollection must be assigned before this line runs.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' -- Save Parent Collection Type
        ItemTypeDsc = "TuitionApplicant_SelectPupilsByActivityPlanYears"

        ' These two calls come last, so the parent, the attachment flag and the type description
        ' are already in place when they run.
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Builds a sample instance over a fresh empty collection with a blank model, for a designer to
    ''' bind to. Outside design mode, the True argument also adds it to that new collection's
    ''' VmList. Inside design mode, the constructor skips that step.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SelectPupilsByActivityPlanYearViewModel_DesignMode As TuitionApplicant_SelectPupilsByActivityPlanYearViewModel
        Get
            Dim ReturnValue As New TuitionApplicant_SelectPupilsByActivityPlanYearViewModel(New TuitionApplicant_SelectPupilsByActivityPlanYearViewModelCollection(), True)
            Dim NewModel As New TuitionApplicant_SelectPupilsByActivityPlanYearModel()
            ' The blank model is assigned only after the constructor has finished, including
            ' InitialiseViewModel and DefineMenuToolBar.
            ReturnValue.ItemModelBase = NewModel
            Return ReturnValue
        End Get
    End Property
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' String field pattern: design mode returns a bracketed placeholder, otherwise the model's
    ''' value, or Nothing when there is no model.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public Property ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanType Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityPlanType
            ' Reached only when no model is attached, for example before ItemModel has been
            ' assigned.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is dropped before any tracking, so a binding cannot clear the field
            ' with Nothing. Assigning an empty string does go through the full setter.
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs, so that
                ' PropertyModified can report what the field held before this assignment.
                Dim OldValue As String = ItemModel.ActivityPlanType
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.ActivityPlanType, value, "ActivityPlanType")
                ' Notification depends on ChangePropertyValue's result, but the modified flags
                ' below are set on every assignment, even when the value is the same.
                If PropertyChanged Then
                    RaisePropertyChanged("ActivityPlanType")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item marks its parent collection dirty; a detached item marks
                ' just itself.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Receives the field name and the earlier value. The third argument is True in
                ' every PropertyModified call in this class.
                Call PropertyModified("ActivityPlanType", OldValue, True)
            End If

        End Set
    End Property
    ''' <summary>
    ''' A label supplied through UserGetLabelDsc wins. Otherwise the language table is asked for key
    ''' ActivityPlanType, with 'Activity Plan Type' as the fallback text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("ActivityPlanType", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Decided in three steps. The hook's Hide or Show result is final. Default shows the field in
    ''' every view mode except ViewSingle, where an empty value hides it. Any other hook result
    ''' falls through to False.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' VB compares Nothing as equal to "", so with no model the field is also
                        ' hidden in ViewSingle.
                        If ActivityPlanType = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A user tooltip replaces the built-in 'Enter ActivityPlanType' text. Because VB treats
    ''' Nothing as equal to "", a Nothing result from the hook also falls back.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("ActivityPlanType")
            If DefinedToolTip = "" Then Return "Enter ActivityPlanType" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' A formatter hook gets first chance. Otherwise a present date is written as a two-digit day,
    ''' the abbreviated month name and a two-digit year. Month names follow the current UI culture.
    ''' A missing date yields an empty string.
    ''' </summary>
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim ReturnValue As String = ""
            Dim GotFormattedValue As Boolean = UserGetFormattedValue("FinishDate", ReturnValue)
            ' The nested single-line If formats only when the hook declined. If the hook returned
            ' True, its text is used as is, even when empty.
            If Not GotFormattedValue Then If FinishDate.HasValue Then ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Nullable date field. Design mode returns a fixed sample date; otherwise the model's date, or
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public Property FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' Returning only when HasValue is set gives the same empty Date? as the final
                ' Return Nothing when the model holds no date.
                If ItemModel.FinishDate.HasValue Then Return ItemModel.FinishDate
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.FinishDate
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate")
                ' Besides the date itself, the formatted text and the visibility are re-announced,
                ' because both are computed from it.
                If PropertyChanged Then
                    RaisePropertyChanged("FinishDate")
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("FinishDate", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("FinishDate", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' Checkbox over the nullable date: checked means a date exists.
    ''' </summary>
    Public Property FinishDate_IsChecked As Boolean
        Get
            Return FinishDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = FinishDate.HasValue
            ' Both branches go through the FinishDate setter, so the model, the flags and the date
            ' notifications are updated there. Checking stores today's date with the time at
            ' midnight.
            If Not value Then FinishDate = Nothing Else FinishDate = Date.Now.Date
            RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")
            ' Records a second entry under the checkbox's own name, with the earlier HasValue
            ' state as its old value.
            PropertyModified("FinishDate_IsChecked", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Same rule as the string fields, except that in ViewSingle it is the absence of a date, not
    ''' an empty string, that hides the field.
    ''' </summary>
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' With no model, FinishDate is Nothing, so the field is hidden in
                        ' ViewSingle.
                        If Not FinishDate.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("FinishDate")
            If DefinedToolTip = "" Then Return "Enter FinishDate" Else Return DefinedToolTip
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute is given an empty table name here, unlike the tblTuitionApplicant
    ''' fields above. MaxLength:=30 is the limit passed for this field.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.FirstName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.FirstName
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.FirstName, value, "FirstName")
                ' This setter announces only FirstName itself; FirstName_Visible, which depends on
                ' it in ViewSingle, is not raised here.
                If PropertyChanged Then
                    RaisePropertyChanged("FirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("FirstName", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("FirstName", LabelDsc)
            ' Falls back to the text 'First Name' under key FirstName.
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' An empty or missing first name hides the field only in ViewSingle; list
                        ' and edit modes keep it visible.
                        If FirstName = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("FirstName")
            If DefinedToolTip = "" Then Return "Enter FirstName" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Gender is held as a nullable Guid, while its readable text lives separately in GenderDsc.
    ''' Neither setter updates the other.
    ''' </summary>
    <VSEditor("", "Gender")>
    Public Property Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Gender.HasValue Then Return ItemModel.Gender
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Gender
                ' The setter refreshes Gender_Visible along with Gender, because ViewSingle
                ' visibility depends on HasValue.
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.Gender, value, "Gender")
                If PropertyChanged Then
                    RaisePropertyChanged("Gender")
                    RaisePropertyChanged("Gender_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("Gender", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Gender_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("Gender", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return LabelDsc

        End Get
    End Property
    Public Property Gender_IsChecked As Boolean
        Get
            ' Checked simply means Gender currently holds a value.
            Return Gender.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Gender.HasValue
            If Not value Then Gender = Nothing Else Gender = Nothing
            RaisePropertyChanged("Gender_IsChecked")
            RaisePropertyChanged("Gender_Visible")
            PropertyModified("Gender_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' In ViewSingle, a missing Gender hides the field; any Guid value,
                        ' whatever it is, shows it.
                        If Not Gender.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Gender_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("Gender")
            If DefinedToolTip = "" Then Return "Enter Gender" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Description text for the gender, with MaxLength:=30 in its editor attribute. Unlike
    ''' FirstName, its setter also re-announces its visibility.
    ''' </summary>
    <VSEditor("", "GenderDsc", MaxLength:=30)>
    Public Property GenderDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GenderDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.GenderDsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.GenderDsc
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.GenderDsc, value, "GenderDsc")
                If PropertyChanged Then
                    RaisePropertyChanged("GenderDsc")
                    RaisePropertyChanged("GenderDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("GenderDsc", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property GenderDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("GenderDsc", LabelDsc)
            ' The fallback caption is 'Gender', the same text as the Gender field, so both show
            ' one caption unless a user label differs.
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property GenderDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' Hidden in ViewSingle when the description is empty, independently of
                        ' whether the Gender Guid is set.
                        If GenderDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property GenderDsc_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("GenderDsc")
            If DefinedToolTip = "" Then Return "Enter GenderDsc" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Read and written like FirstName, with the same empty table name and 30-character limit in
    ''' the editor attribute.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.LastName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LastName
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.LastName, value, "LastName")
                If PropertyChanged Then
                    RaisePropertyChanged("LastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("LastName", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("LastName", LabelDsc)
            ' Falls back to 'Last Name' under key LastName.
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        If LastName = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("LastName")
            If DefinedToolTip = "" Then Return "Enter LastName" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute names tblLeaveReason rather than the applicant table.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public Property LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.LeaveReasonDsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LeaveReasonDsc
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.LeaveReasonDsc, value, "LeaveReasonDsc")
                If PropertyChanged Then
                    RaisePropertyChanged("LeaveReasonDsc")
                    ' Visibility is re-announced with the value, so a ViewSingle display can
                    ' appear or disappear as the text becomes empty or filled.
                    RaisePropertyChanged("LeaveReasonDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("LeaveReasonDsc", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property LeaveReasonDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("LeaveReasonDsc", LabelDsc)
            ' Falls back to 'Leave Reason' rather than the property name.
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property LeaveReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        If LeaveReasonDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LeaveReasonDsc_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("LeaveReasonDsc")
            If DefinedToolTip = "" Then Return "Enter LeaveReasonDsc" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same formatting route as FinishDate_Formatted, but the user hook is asked with the key
    ''' PupilDOB.
    ''' </summary>
    Public ReadOnly Property PupilDOB_Formatted As String
        Get
            Dim ReturnValue As String = ""
            Dim GotFormattedValue As Boolean = UserGetFormattedValue("PupilDOB", ReturnValue)
            If Not GotFormattedValue Then If PupilDOB.HasValue Then ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilDOB)
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Pupil's date of birth as a nullable date. The editor attribute names no table.
    ''' </summary>
    <VSEditor("", "PupilDOB")>
    Public Property PupilDOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PupilDOB.HasValue Then Return ItemModel.PupilDOB
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.PupilDOB
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.PupilDOB, value, "PupilDOB")
                If PropertyChanged Then
                    RaisePropertyChanged("PupilDOB")
                    RaisePropertyChanged("PupilDOB_Formatted")
                    ' Both derived properties are re-announced so a bound formatted display and
                    ' its visibility follow the new date.
                    RaisePropertyChanged("PupilDOB_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("PupilDOB", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilDOB_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("PupilDOB", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            Return LabelDsc

        End Get
    End Property
    Public Property PupilDOB_IsChecked As Boolean
        Get
            Return PupilDOB.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = PupilDOB.HasValue
            ' Checking the box fills in today's date as a starting value; unchecking clears the
            ' date through the PupilDOB setter.
            If Not value Then PupilDOB = Nothing Else PupilDOB = Date.Now.Date
            RaisePropertyChanged("PupilDOB_IsChecked")
            RaisePropertyChanged("PupilDOB_Visible")
            PropertyModified("PupilDOB_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilDOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' A missing date of birth hides the field in ViewSingle only.
                        If Not PupilDOB.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PupilDOB_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("PupilDOB")
            If DefinedToolTip = "" Then Return "Enter PupilDOB" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid attributed to tblPupil. The setter re-announces PupilID_Visible, since
    ''' ViewSingle visibility depends on HasValue.
    ''' </summary>
    <VSEditor("tblPupil", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PupilID.HasValue Then Return ItemModel.PupilID
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.PupilID
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.PupilID, value, "PupilID")
                If PropertyChanged Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("PupilID", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("PupilID", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return LabelDsc

        End Get
    End Property
    Public Property PupilID_IsChecked As Boolean
        Get
            ' Checked simply means PupilID currently holds a value.
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = PupilID.HasValue
            If Not value Then PupilID = Nothing Else PupilID = Nothing
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' In ViewSingle, a missing PupilID hides the field; every other view mode
                        ' shows it under Default.
                        If Not PupilID.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("PupilID")
            If DefinedToolTip = "" Then Return "Enter PupilID" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Class text with MaxLength:=20 in its editor attribute. Only PupilSchoolClass itself is
    ''' announced on change.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public Property PupilSchoolClass As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolClass Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PupilSchoolClass
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.PupilSchoolClass
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.PupilSchoolClass, value, "PupilSchoolClass")
                If PropertyChanged Then
                    RaisePropertyChanged("PupilSchoolClass")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("PupilSchoolClass", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property PupilSchoolClass_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("PupilSchoolClass", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property PupilSchoolClass_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' Empty or missing class text hides the field in ViewSingle.
                        If PupilSchoolClass = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PupilSchoolClass_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("PupilSchoolClass")
            If DefinedToolTip = "" Then Return "Enter PupilSchoolClass" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' The school year is held as text with MaxLength:=10, separate from the integer
    ''' SchoolYearOffset below. Neither setter touches the other.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public Property PupilSchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolYear Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PupilSchoolYear
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.PupilSchoolYear
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.PupilSchoolYear, value, "PupilSchoolYear")
                If PropertyChanged Then
                    RaisePropertyChanged("PupilSchoolYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("PupilSchoolYear", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("PupilSchoolYear", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' Empty or missing year text hides the field in ViewSingle.
                        If PupilSchoolYear = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("PupilSchoolYear")
            If DefinedToolTip = "" Then Return "Enter PupilSchoolYear" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable integer attributed to tblPupil. In design mode it reads as 1, giving the designer a
    ''' non-zero sample that stays visible under the ViewSingle rule.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public Property SchoolYearOffset As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.SchoolYearOffset.HasValue Then Return ItemModel.SchoolYearOffset
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer? = ItemModel.SchoolYearOffset
                ' The setter re-announces SchoolYearOffset_Visible, since the ViewSingle rule
                ' below tests the value.
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.SchoolYearOffset, value, "SchoolYearOffset")
                If PropertyChanged Then
                    RaisePropertyChanged("SchoolYearOffset")
                    RaisePropertyChanged("SchoolYearOffset_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("SchoolYearOffset", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolYearOffset_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("SchoolYearOffset", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return LabelDsc

        End Get
    End Property
    Public Property SchoolYearOffset_IsChecked As Boolean
        Get
            ' Checked simply means SchoolYearOffset currently holds a value.
            Return SchoolYearOffset.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = SchoolYearOffset.HasValue
            If Not value Then SchoolYearOffset = Nothing
            RaisePropertyChanged("SchoolYearOffset_IsChecked")
            RaisePropertyChanged("SchoolYearOffset_Visible")
            PropertyModified("SchoolYearOffset_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' Unlike the date and Guid fields, ViewSingle hides this one when the
                        ' offset equals 0. For example, an offset of 0 is hidden, while 2 or -1 is
                        ' shown.
                        If SchoolYearOffset = 0 Then Return False Else Return True

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolYearOffset_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("SchoolYearOffset")
            If DefinedToolTip = "" Then Return "Enter SchoolYearOffset" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same formatting route as the other dates, with the user hook asked under the key StartDate.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim ReturnValue As String = ""
            Dim GotFormattedValue As Boolean = UserGetFormattedValue("StartDate", ReturnValue)
            If Not GotFormattedValue Then If StartDate.HasValue Then ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Nullable date attributed to tblTuitionApplicant. The setter refreshes the formatted text and
    ''' the visibility along with the value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then Return ItemModel.StartDate
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.StartDate
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.StartDate, value, "StartDate")
                If PropertyChanged Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("StartDate", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("StartDate", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' Checkbox over StartDate that fills in today's date at midnight when checked, like
    ''' FinishDate_IsChecked.
    ''' </summary>
    Public Property StartDate_IsChecked As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = StartDate.HasValue
            If Not value Then StartDate = Nothing Else StartDate = Date.Now.Date
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            PropertyModified("StartDate_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' A missing StartDate hides the field in ViewSingle only.
                        If Not StartDate.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("StartDate")
            If DefinedToolTip = "" Then Return "Enter StartDate" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Status text with MaxLength:=1 in its editor attribute. Only Status itself is announced on
    ''' change.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Status Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Status
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Status
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.Status, value, "Status")
                If PropertyChanged Then
                    RaisePropertyChanged("Status")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("Status", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("Status", LabelDsc)
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' An empty or missing status hides the field in ViewSingle.
                        If Status = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("Status")
            ' Without a user tooltip, the hint reads 'Enter Status'.
            If DefinedToolTip = "" Then Return "Enter Status" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Subject description attributed to tblSubject. Its setter also refreshes SubjectDsc_Visible.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.SubjectDsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.SubjectDsc
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.SubjectDsc, value, "SubjectDsc")
                If PropertyChanged Then
                    RaisePropertyChanged("SubjectDsc")
                    RaisePropertyChanged("SubjectDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("SubjectDsc", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("SubjectDsc", LabelDsc)
            ' Falls back to 'Subject', not the property name.
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewSingle Then
                        ' An empty or missing subject hides the field in ViewSingle.
                        If SubjectDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("SubjectDsc")
            If DefinedToolTip = "" Then Return "Enter SubjectDsc" Else Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Guid here is a value type, not nullable, so with no model Return Nothing gives the type's
    ''' default instead of a null. This field also has no _IsChecked companion.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.TuitionApplicant
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TuitionApplicant
                ' Only TuitionApplicant is announced on change, since its visibility does not
                ' depend on its value.
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant")
                If PropertyChanged Then
                    RaisePropertyChanged("TuitionApplicant")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Call PropertyModified("TuitionApplicant", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim LabelDsc As String = ""
            Dim GotLabel As Boolean = UserGetLabelDsc("TuitionApplicant", LabelDsc)
            ' Falls back to 'Tuition Applicant' under key TuitionApplicant.
            If Not GotLabel Then LabelDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Under Default this field stays visible in every view mode. Each case of the inner Select is
    ''' empty, so control reaches Return True whatever ViewMode holds, including ViewSingle.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case TortenixCoreEnums.ViewModeEnum.ViewSingle
                        Case TortenixCoreEnums.ViewModeEnum.Delete
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("TuitionApplicant")
            ' Without a user tooltip, the hint reads 'Enter TuitionApplicant'.
            If DefinedToolTip = "" Then Return "Enter TuitionApplicant" Else Return DefinedToolTip
        End Get
    End Property
#End Region

#Region "Parent View and Container Models"
    ''' <summary>
    ''' Forwards to the parent collection's updateable view model. An instance with no parent, such
    ''' as one built in design mode, gets Nothing instead of an exception.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the parent collection's container view model, with the same Nothing result when
    ''' there is no parent.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region

End Class

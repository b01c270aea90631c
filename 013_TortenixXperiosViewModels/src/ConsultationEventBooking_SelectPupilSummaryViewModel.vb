' Wraps one ConsultationEventBooking_SelectPupilSummaryModel row as a bindable list item owned by
' a ConsultationEventBooking_SelectPupilSummaryViewModelCollection. Each model field gets a value
' property plus _Label, _Visible and _ToolTip companions, and _Formatted or _IsChecked for the
' date and nullable fields. Reads go straight to ItemModel, with placeholders in design mode.
' Writes go through ChangePropertyValue, raise PropertyChanged, and flag the model, this item and
' (when attached) the parent collection as modified, then report the old value through
' PropertyModified. The constructor must run first: it links the parent, optionally registers in
' its VmList, then calls InitialiseViewModel.
Imports Tortenix.Xperios.Core

''' <summary>
''' Members reached through Me but not declared here, such as ItemModelBase, ParentListCollection,
''' Attached, Modified, ViewMode, ChangePropertyValue, RaisePropertyChanged and PropertyModified,
''' come from ListItemBaseViewModel and are shared by every property below.
''' </summary>
Public Class ConsultationEventBooking_SelectPupilSummaryViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Backing field for the session-number child collection. In this class it is read and replaced
    ''' only through the matching public property near the end, which raises change notification
    ''' when it is swapped.
    ''' </summary>
    Private m_ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection As ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection
    ''' <summary>
    ''' Backing field for the exam-record child collection. Like the session-number field, it is
    ''' changed only through its public property in this class.
    ''' </summary>
    Private m_ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection As ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection

    ''' <summary>
    ''' Typed view of ParentListCollection, which the constructor assigns only outside design mode.
    ''' In design mode it stays unset, so the setters touch it only behind an Attached check and
    ''' RootViewModel tests it for Nothing first.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ConsultationEventBooking_SelectPupilSummaryViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase. Every field property reads and writes through it, and each
    ''' getter and setter tests it for Nothing first, so an item without a model yields Nothing on
    ''' read and silently ignores writes.
    ''' </summary>
    Public Property ItemModel As Models.ConsultationEventBooking_SelectPupilSummaryModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As Models.ConsultationEventBooking_SelectPupilSummaryModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "properties"


    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            ' Outside design mode the value comes straight from the model. With no model the
            ' getter returns Nothing, which ActivityPlanDsc_Visible then treats as an empty
            ' string.
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.ActivityPlanDsc
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' A Nothing value leaves the field and every modified flag untouched, so a binding
            ' cannot clear the text to Nothing; an empty string, by contrast, is written through
            ' normally.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            ' The old value must be captured before ChangePropertyValue runs, because
            ' PropertyModified at the end of the setter needs what the field held before this
            ' write.
            Dim currentValue As String = Me.ItemModel.ActivityPlanDsc

            ' PropertyChanged is raised only when ChangePropertyValue returns True. The
            ' bookkeeping that follows runs on every non-Nothing write, even one that stores the
            ' same text again, so the model and item end up marked modified either way.
            If Me.ChangePropertyValue(Me.ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                Me.RaisePropertyChanged("ActivityPlanDsc")
            End If
            Me.ItemModel.MarkAsModified()

            ' Only an attached item propagates the modified state to its parent collection. A
            ' detached item still marks its model and itself.
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            ' Called last, after the model and all flags are updated, passing the field name, the
            ' value captured before the change and True.
            PropertyModified(Of String)("ActivityPlanDsc", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property ActivityPlanDsc_Label() As String
        Get
            Dim labelDsc As String = ""
            ' UserGetLabelDsc fills labelDsc through its second argument and returns True when
            ' user code supplies a caption. Otherwise the language table is searched under the
            ' bare property name, with the English text as the default.
            If Me.UserGetLabelDsc("ActivityPlanDsc", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible() As Boolean
        Get
            ' Visibility is decided in two stages. A user-code verdict of Hide or Show wins
            ' outright, only Notspecified falls through to the view-mode rule, and any other
            ' verdict reaches the final Return False.
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanDsc")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                ' In Normal mode an empty value hides the field, while every other view mode shows
                ' it so it can be filled in. For example, Normal mode with no model makes
                ' ActivityPlanDsc Nothing, and because Visual Basic compares Nothing equal to an
                ' empty string, the result is False.
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    If (ActivityPlanDsc = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_ToolTip() As String
        Get
            ' A user-defined tooltip wins. If UserDefinedToolTip gives an empty string or Nothing
            ' (both equal "" under Visual Basic string comparison), the text falls back to the
            ' language key formed from the property name plus _ToolTip.
            Dim toolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("ActivityPlanDsc_ToolTip", "Enter Activity Plan")
            Return toolTip
        End Get
    End Property

    <VSEditor("tblAssessment", "AssessmentCode", MaxLength:=10)>
    Public Property AssessmentCode() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(AssessmentCode Value)"
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.AssessmentCode
            End If
            Return Nothing
        End Get
        Set(value As String)

            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As String = Me.ItemModel.AssessmentCode

            ' Besides the field itself, AssessmentCode_Visible is re-raised, because in Normal
            ' mode its result depends on whether this value is empty. Both notifications fire only
            ' when ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(Me.ItemModel.AssessmentCode, value, "AssessmentCode") Then
                Me.RaisePropertyChanged("AssessmentCode")
                Me.RaisePropertyChanged("AssessmentCode_Visible")
            End If

            ' MarkAsModified runs whether or not the value actually changed, matching the other
            ' setters.
            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("AssessmentCode", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property AssessmentCode_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("AssessmentCode", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AssessmentCode_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AssessmentCode")

            ' Same two-stage rule as the other text fields: a user-code verdict first, then the
            ' view-mode default.
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Example: user code returns Notspecified, ViewMode is Normal and
                    ' AssessmentCode is an empty string, so the field is hidden; the same data in
                    ' Insert or Edit mode is shown.
                    If (AssessmentCode = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property AssessmentCode_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AssessmentCode")
            ' The default tooltip key is AssessmentCode_ToolTip, so translations are keyed per
            ' property, separately from the label key.
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("AssessmentCode_ToolTip", "Enter Assessment Code")
            Return toolTip
        End Get
    End Property

    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' With no model this returns Nothing, which DebtorFirstName_Visible treats as empty
            ' and hides in Normal mode.
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.DebtorFirstName
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' Writing Nothing is ignored, so an empty string is the only way to blank the debtor
            ' first name through this property.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As String = Me.ItemModel.DebtorFirstName

            ' Only DebtorFirstName itself is re-raised, so a bound visibility check is not
            ' re-evaluated by this setter.
            If Me.ChangePropertyValue(Me.ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
                Me.RaisePropertyChanged("DebtorFirstName")
            End If
            Me.ItemModel.MarkAsModified()

            ' Same attachment rule as the other setters: the parent's Modified flag is set only
            ' while this item is attached.
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("DebtorFirstName", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property DebtorFirstName_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The label key and the property name are identical, so a language entry under
            ' DebtorFirstName supplies the caption when user code gives none.
            If Me.UserGetLabelDsc("DebtorFirstName", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("DebtorFirstName")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Empty or Nothing first name hides the field only in Normal mode; in other
                    ' modes the field stays visible for entry.
                    If (DebtorFirstName = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_ToolTip() As String
        Get
            ' The user-defined tooltip is looked up under the key FirstName, while the language
            ' fallback uses DebtorFirstName_ToolTip, so the two lookups use different keys.
            Dim toolTip As String = UserDefinedToolTip("FirstName")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("DebtorFirstName_ToolTip", "Enter Debtor First Name")
            Return toolTip
        End Get
    End Property

    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.DebtorLastName
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' As with the other text fields, Nothing is ignored rather than stored.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            ' The previous last name is kept for the PropertyModified call at the end of the
            ' setter.
            Dim currentValue As String = Me.ItemModel.DebtorLastName

            If Me.ChangePropertyValue(Me.ItemModel.DebtorLastName, value, "DebtorLastName") Then
                Me.RaisePropertyChanged("DebtorLastName")
            End If
            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("DebtorLastName", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property DebtorLastName_Label() As String
        Get
            Dim labelDsc As String = ""
            ' Falls back to the English caption Debtor Last Name when neither user code nor the
            ' language table supplies one.
            If Me.UserGetLabelDsc("DebtorLastName", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("DebtorLastName")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Normal mode hides an empty or Nothing last name; every other mode shows it.
                    If (DebtorLastName = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_ToolTip() As String
        Get
            ' The user-defined tooltip is looked up under the key LastName, while the language
            ' fallback uses DebtorLastName_ToolTip.
            Dim toolTip As String = UserDefinedToolTip("LastName")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("DebtorLastName_ToolTip", "Enter Debtor Last Name")
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for DOB. User code may supply the whole string through UserGetFormattedValue;
    ''' otherwise a present date is formatted as a two-digit day, an abbreviated month name and a
    ''' two-digit year. A missing DOB yields an empty string rather than Nothing.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted() As String
        Get
            Dim bindingValue As String = ""
            If Me.UserGetFormattedValue("DOB", bindingValue) = False Then
                If Me.DOB.HasValue Then
                    ' Formatting uses the current thread's UI culture, so the month abbreviation
                    ' follows the interface language rather than the formatting culture.
                    bindingValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
                End If
            End If
            Return bindingValue
        End Get
    End Property

    <VSEditor("tblPupil", "DOB")>
    Public Property DOB() As System.Nullable(Of DateTime)

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The nested HasValue test makes a model with no date return Nothing, exactly as if
            ' there were no model at all.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.DOB.HasValue Then
                    Return Me.ItemModel.DOB
                End If
            End If
            Return Nothing
        End Get
        Set(value As Date?)

            ' Unlike the string setters, there is no guard on value. Assigning Nothing clears the
            ' date, which is how DOB_IsChecked removes it.
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As System.Nullable(Of DateTime) = Me.ItemModel.DOB

            If Me.ChangePropertyValue(Me.ItemModel.DOB, value, "DOB") Then
                Me.RaisePropertyChanged("DOB")
                ' DOB_Formatted and DOB_Visible are both derived from DOB, so they are re-raised
                ' together with it whenever the value changes.
                Me.RaisePropertyChanged("DOB_Formatted")
                Me.RaisePropertyChanged("DOB_Visible")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            ' The old value is passed as a nullable date, so setting a first date or clearing one
            ' is reported with Nothing as the old or new side.
            PropertyModified(Of DateTime?)("DOB", currentValue, True)

        End Set
    End Property

    Public ReadOnly Property DOB_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("DOB", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of whether a date exists at all, independent of which date it is.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            Return Me.DOB.HasValue
        End Get
        Set(value As Boolean)

            ' The previous checked state is taken before DOB is changed, for the PropertyModified
            ' call at the end.
            Dim currentvalue As Boolean = Me.DOB.HasValue

            ' Checking assigns today's date with the time stripped, replacing any date already
            ' present; unchecking assigns Nothing. Both go through the DOB setter, so the model,
            ' item and parent flags are updated there.
            If value = True Then 'create new item
                Me.DOB = DateTime.Now.Date
            Else

                Me.DOB = Nothing
            End If
            ' These notifications fire on every set, even if DOB did not change. PropertyModified
            ' then records the checkbox change separately from the DOB change the setter already
            ' reported.
            Me.RaisePropertyChanged("DOB_IsChecked")
            Me.RaisePropertyChanged("DOB_Visible")

            PropertyModified(Of Boolean)("DOB_IsChecked", currentvalue, True)

        End Set
    End Property

    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("DOB")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' For the date, emptiness means HasValue is False. Normal mode hides a missing
                    ' date, and the other modes show it so one can be entered.
                    If (Me.DOB.HasValue = False) Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("DOB")
            ' Falls back to the language key DOB_ToolTip with the English default when no
            ' user-defined tooltip exists.
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("DOB_ToolTip", "Enter DOB")
            Return toolTip
        End Get
    End Property

    <VSEditor("", "HireStatus", MaxLength:=1)>
    Public Property HireStatus() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(HireStatus Value)"
            ' The hire status is read straight from the model, and no default is substituted when
            ' it is missing.
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.HireStatus
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' Nothing is ignored here too, so only an empty string can blank the hire status.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As String = Me.ItemModel.HireStatus

            ' Only HireStatus itself is notified on change; the modified bookkeeping below still
            ' runs on every accepted write.
            If Me.ChangePropertyValue(Me.ItemModel.HireStatus, value, "HireStatus") Then
                Me.RaisePropertyChanged("HireStatus")
            End If
            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("HireStatus", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property HireStatus_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The caption comes from user code first, then the language table under HireStatus.
            If Me.UserGetLabelDsc("HireStatus", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("HireStatus", "Hire Status")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property HireStatus_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("HireStatus")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Normal mode hides an empty hire status; other modes show it.
                    If (HireStatus = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property HireStatus_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("HireStatus")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("HireStatus_ToolTip", "Enter Hire Status")
            Return toolTip
        End Get
    End Property

    <VSEditor("tblPupil", "LookedAfterChild")>
    Public Property LookedAfterChild() As System.Nullable(Of Boolean)

        Get
            ' In design mode the getter returns False, which is a present value, so design-time
            ' IsChecked reads as checked.
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ItemModel Is Nothing = False Then
                ' Only a model value that HasValue is returned; otherwise the result is Nothing,
                ' the same as having no model.
                If Me.ItemModel.LookedAfterChild.HasValue Then
                    Return Me.ItemModel.LookedAfterChild
                End If
            End If
            Return Nothing
        End Get
        Set(value As Boolean?)

            ' Nothing is accepted, so this setter can clear the flag back to unknown.
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As System.Nullable(Of Boolean) = Me.ItemModel.LookedAfterChild

            ' On a change, LookedAfterChild_Visible is notified alongside the value itself.
            If Me.ChangePropertyValue(Me.ItemModel.LookedAfterChild, value, "LookedAfterChild") Then
                Me.RaisePropertyChanged("LookedAfterChild")
                Me.RaisePropertyChanged("LookedAfterChild_Visible")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            ' The old nullable value goes to PropertyModified, so a change from Nothing to True is
            ' reported with Nothing as the old side.
            PropertyModified(Of Boolean?)("LookedAfterChild", currentValue, True)

        End Set
    End Property

    Public ReadOnly Property LookedAfterChild_Label As String
        Get
            Dim labelDsc As String = ""
            ' The English default caption is Looked After Child when no override or translation
            ' exists.
            If Me.UserGetLabelDsc("LookedAfterChild", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked means the nullable holds any value. A stored False therefore still reads as checked,
    ''' and only Nothing reads as unchecked.
    ''' </summary>
    Public Property LookedAfterChild_IsChecked As Boolean
        Get
            Return Me.LookedAfterChild.HasValue
        End Get
        Set(value As Boolean)

            Dim currentvalue As Boolean = Me.LookedAfterChild.HasValue
            Me.RaisePropertyChanged("LookedAfterChild_IsChecked")
            Me.RaisePropertyChanged("LookedAfterChild_Visible")

            PropertyModified(Of Boolean)("LookedAfterChild_IsChecked", currentvalue, True)

        End Set
    End Property

    Public ReadOnly Property LookedAfterChild_Visible As Boolean
        Get
            Dim CS As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("LookedAfterChild")

            If (CS = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (CS = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            ' With no user-code verdict this field is shown in every view mode, empty or not,
            ' unlike the text fields that hide when empty in Normal mode.
            If (CS = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                Select Case (Me.ViewMode)
                    Case TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Normal, TortenixCoreEnums.ViewModeEnum.Insert, TortenixCoreEnums.ViewModeEnum.Edit
                        Return True
                    Case Else
                        Return True
                End Select
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("LookedAfterChild")
            ' The tooltip falls back to LookedAfterChild_ToolTip with the English default.
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("LookedAfterChild_ToolTip", "Enter Looked After Child")
            Return toolTip
        End Get
    End Property

    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(PupilFirstName Value)"
            ' With no model this returns Nothing, which PupilFirstName_Visible treats as empty.
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.PupilFirstName
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' Nothing is ignored; write an empty string to blank the pupil first name.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            ' Captured first so PropertyModified can report the name held before this write.
            Dim currentValue As String = Me.ItemModel.PupilFirstName

            ' Only PupilFirstName is notified on change; the model and item are still flagged even
            ' when the same name is written again.
            If Me.ChangePropertyValue(Me.ItemModel.PupilFirstName, value, "PupilFirstName") Then
                Me.RaisePropertyChanged("PupilFirstName")
            End If
            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("PupilFirstName", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The caption falls back to the English text Pupil First Name.
            If Me.UserGetLabelDsc("PupilFirstName", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilFirstName")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Example: in Normal mode, a model whose PupilFirstName is Nothing compares
                    ' equal to an empty string, so the name is hidden; in Edit mode it is shown.
                    If (PupilFirstName = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("PupilFirstName")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "Enter Pupil First Name")
            Return toolTip
        End Get
    End Property

    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(PupilLastName Value)"
            ' Same model-or-Nothing read as the other text fields.
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.PupilLastName
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' Nothing is ignored; the pupil last name can only be blanked with an empty string.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As String = Me.ItemModel.PupilLastName

            ' Only PupilLastName is notified on change.
            If Me.ChangePropertyValue(Me.ItemModel.PupilLastName, value, "PupilLastName") Then
                Me.RaisePropertyChanged("PupilLastName")
            End If
            Me.ItemModel.MarkAsModified()

            ' An unattached item leaves its parent collection's Modified flag untouched.
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("PupilLastName", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The caption falls back to the English text Pupil Last Name.
            If Me.UserGetLabelDsc("PupilLastName", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilLastName")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Normal mode hides an empty last name; other modes show it.
                    If (PupilLastName = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("PupilLastName")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "Enter Pupil Last Name")
            Return toolTip
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            ' With no model this returns Nothing, which the visibility check treats as empty.
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.ResourceGroupDsc
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' Nothing is ignored, as in the other string setters.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As String = Me.ItemModel.ResourceGroupDsc

            ' ResourceGroupDsc_Visible is re-raised with the value, so a field hidden in Normal
            ' mode for being empty reappears once text is entered.
            If Me.ChangePropertyValue(Me.ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then
                Me.RaisePropertyChanged("ResourceGroupDsc")
                Me.RaisePropertyChanged("ResourceGroupDsc_Visible")
            End If

            ' The model is marked modified on every accepted write, changed or not.
            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("ResourceGroupDsc", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property ResourceGroupDsc_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The English default caption is Resource Group, without the Dsc suffix.
            If Me.UserGetLabelDsc("ResourceGroupDsc", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ResourceGroupDsc")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Empty or Nothing hides the resource group only in Normal mode.
                    If (ResourceGroupDsc = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ResourceGroupDsc")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
            Return toolTip
        End Get
    End Property

    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            ' Same model-or-Nothing read as the other text fields.
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.ResourceTypeDsc
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' Nothing is ignored, as in the other string setters.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As String = Me.ItemModel.ResourceTypeDsc

            ' As with the resource group, the visibility property is re-raised so Normal mode can
            ' show the field once it has text.
            If Me.ChangePropertyValue(Me.ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") Then
                Me.RaisePropertyChanged("ResourceTypeDsc")
                Me.RaisePropertyChanged("ResourceTypeDsc_Visible")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("ResourceTypeDsc", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property ResourceTypeDsc_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The English default caption is Resource Type.
            If Me.UserGetLabelDsc("ResourceTypeDsc", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ResourceTypeDsc")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Normal mode hides an empty resource type; other modes show it.
                    If (ResourceTypeDsc = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ResourceTypeDsc")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("ResourceTypeDsc_ToolTip", "Enter Resource Type")
            Return toolTip
        End Get
    End Property

    <VSEditor("tblPupil", "SEND")>
    Public Property SEND() As System.Nullable(Of Boolean)

        Get
            ' The design-time value is False, which reads as checked through SEND_IsChecked.
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ItemModel Is Nothing = False Then
                ' Only a model value that HasValue is returned; otherwise the result is Nothing.
                If Me.ItemModel.SEND.HasValue Then
                    Return Me.ItemModel.SEND
                End If
            End If
            Return Nothing
        End Get
        Set(value As Boolean?)

            ' Nothing is accepted and resets SEND to no value.
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As System.Nullable(Of Boolean) = Me.ItemModel.SEND

            ' On a change, SEND_Visible is notified alongside the value itself.
            If Me.ChangePropertyValue(Me.ItemModel.SEND, value, "SEND") Then
                Me.RaisePropertyChanged("SEND")
                Me.RaisePropertyChanged("SEND_Visible")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            ' The old nullable value is reported, so clearing a stored True is recorded with
            ' Nothing as the new side.
            PropertyModified(Of Boolean?)("SEND", currentValue, True)

        End Set
    End Property

    Public ReadOnly Property SEND_Label As String
        Get
            Dim labelDsc As String = ""
            ' Both the language key and the English default caption are SEND.
            If Me.UserGetLabelDsc("SEND", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("SEND", "SEND")
            Return labelDsc
        End Get
    End Property

    Public Property SEND_IsChecked As Boolean
        Get
            ' Checked reflects HasValue, so a stored False reads as checked and only Nothing reads
            ' as unchecked.
            Return Me.SEND.HasValue
        End Get
        Set(value As Boolean)

            Dim currentvalue As Boolean = Me.SEND.HasValue
            Me.RaisePropertyChanged("SEND_IsChecked")
            Me.RaisePropertyChanged("SEND_Visible")

            PropertyModified(Of Boolean)("SEND_IsChecked", currentvalue, True)

        End Set
    End Property

    Public ReadOnly Property SEND_Visible As Boolean
        Get
            Dim CS As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("SEND")

            If (CS = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (CS = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            ' With no user-code verdict SEND is shown in every view mode, whatever its value.
            If (CS = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                Select Case (Me.ViewMode)
                    Case TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Normal, TortenixCoreEnums.ViewModeEnum.Insert, TortenixCoreEnums.ViewModeEnum.Edit
                        Return True
                    Case Else
                        Return True
                End Select
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property SEND_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SEND")
            ' The tooltip falls back to SEND_ToolTip with the English default.
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("SEND_ToolTip", "Enter SEND")
            Return toolTip
        End Get
    End Property

    <VSEditor("", "TuitionApplicant")>
    Public Property TuitionApplicant() As System.Nullable(Of Guid)

        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                ' A model without an applicant Guid yields Nothing, as does having no model.
                If Me.ItemModel.TuitionApplicant.HasValue Then
                    Return Me.ItemModel.TuitionApplicant
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid?)

            ' Nothing is accepted and clears the applicant, which TuitionApplicant_IsChecked
            ' relies on when unchecked.
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As System.Nullable(Of Guid) = Me.ItemModel.TuitionApplicant

            ' On a change, TuitionApplicant_Visible is re-raised, because Normal mode hides the
            ' field when no Guid is set.
            If Me.ChangePropertyValue(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                Me.RaisePropertyChanged("TuitionApplicant")
                Me.RaisePropertyChanged("TuitionApplicant_Visible")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            ' The old nullable Guid is reported, so clearing it records Nothing as the new side.
            PropertyModified(Of Guid?)("TuitionApplicant", currentValue, True)

        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Return labelDsc
        End Get
    End Property

    Public Property TuitionApplicant_IsChecked As Boolean
        Get
            ' Checked means a Guid is present; whatever its value, only Nothing reads as
            ' unchecked.
            Return Me.TuitionApplicant.HasValue
        End Get
        Set(value As Boolean)

            Dim currentvalue As Boolean = Me.TuitionApplicant.HasValue

            ' Unchecking clears the Guid through the main setter, with all of its bookkeeping.
            ' Checking assigns nothing, so IsChecked stays False until a Guid is set through
            ' TuitionApplicant.
            If value = False Then
                Me.TuitionApplicant = Nothing
            End If

            Me.RaisePropertyChanged("TuitionApplicant_IsChecked")
            Me.RaisePropertyChanged("TuitionApplicant_Visible")

            PropertyModified(Of Boolean)("TuitionApplicant_IsChecked", currentvalue, True)

        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TuitionApplicant")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Normal mode hides a missing applicant; other modes show it.
                    If (Me.TuitionApplicant.HasValue = False) Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("TuitionApplicant")
            ' The tooltip falls back to TuitionApplicant_ToolTip with the English default.
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            Return toolTip
        End Get
    End Property

    <VSEditor("", "VenueName", MaxLength:=100)>
    Public Property VenueName() As String
        Get
            'Return control value from model.
            If Bootstrapper.IsDesignMode Then Return "(VenueName Value)"
            ' Same model-or-Nothing read as the other text fields.
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.VenueName
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' Nothing is ignored; the venue name can only be blanked with an empty string.
            If value Is Nothing Then Exit Property 'Have to do this check because value is not nullable
            If Me.ItemModel Is Nothing Then Exit Property

            Dim currentValue As String = Me.ItemModel.VenueName

            ' Only VenueName is notified on change; the modified flags are set on every accepted
            ' write.
            If Me.ChangePropertyValue(Me.ItemModel.VenueName, value, "VenueName") Then
                Me.RaisePropertyChanged("VenueName")
            End If
            Me.ItemModel.MarkAsModified()

            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified(Of String)("VenueName", currentValue, True)

        End Set
    End Property
    Public ReadOnly Property VenueName_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The caption falls back to the English text Venue Name.
            If Me.UserGetLabelDsc("VenueName", labelDsc) = False Then labelDsc = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property VenueName_Visible() As Boolean
        Get
            Dim Cs As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("VenueName")

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Hide) Then Return False
            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Show) Then Return True

            If (Cs = TortenixCoreEnums.CheckVisibilityEnum.Notspecified) Then
                If (ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Normal) Then
                    ' Normal mode hides an empty venue name; other modes show it.
                    If (VenueName = "") Then Return False
                    Return True
                End If
                Return True
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property VenueName_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("VenueName")
            If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString("VenueName_ToolTip", "Enter Venue Name")
            Return toolTip
        End Get
    End Property

#End Region

    Public Property ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection() As ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection
        Get
            Return m_ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection
        End Get
        Set(ByVal value As ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection)
            ' An empty name is passed to ChangePropertyValue, and the notification under the full
            ' property name is raised here only when it reports a different collection.
            If Me.ChangePropertyValue(m_ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection, value, "") Then
                Me.RaisePropertyChanged("ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection")
            End If
        End Set
    End Property
    Public Property ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection() As ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection
        Get
            Return m_ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection
        End Get
        Set(ByVal value As ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection)
            ' Same pattern as the session-number collection: notify only when the stored
            ' collection reference changes.
            If Me.ChangePropertyValue(m_ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection, value, "") Then
                Me.RaisePropertyChanged("ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Root lookups are delegated up through the parent collection. An item with no parent, such as
    ''' one built in design mode where ParentListCollection is never set, returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property


    ''' <summary>
    ''' Parent and attachment are applied only outside design mode. A detached item keeps its parent
    ''' reference, so RootViewModel still resolves, but its edits never set the parent's Modified
    ''' flag.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ConsultationEventBooking_SelectPupilSummaryViewModelCollection,
                   ByVal Attach As Boolean)
        MyBase.New()

        'Set fields that need to be initialised before model is created/mapped.
        If Not Bootstrapper.IsDesignMode Then
            ' Must come before the VmList call below, because ParentCollection reads
            ' ParentListCollection.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then
                ' When Attach is True the parent must not be Nothing, since VmList is reached
                ' through it. An attached item is registered in its parent's list here, before its
                ' model is initialised.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Set before InitialiseViewModel, so the item type text is already in place when that call
        ' runs, including in design mode.
        Me.ItemTypeDsc = "ConsultationEventBooking_SelectPupilSummarys"

        ' Runs last, after the parent link, attachment and item type are set.
        InitialiseViewModel()

    End Sub


End Class

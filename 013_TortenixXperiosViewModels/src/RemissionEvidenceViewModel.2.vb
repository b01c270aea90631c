' Presents one remission evidence record to the user interface: an editable tuition applicant
' value stored on the item model, and a set of read-only group member values mirrored from the
' group member lookup object returned by GroupMemberID_GroupMemberLK. Each value comes with
' companion members for its label, tooltip, formatted text or visibility, and each companion first
' asks a user-defined hook (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue or
' UserDefinedToolTip) before falling back to a language string or a built-in rule. The constructor
' wires the item to its parent collection, models and flags before it calls InitialiseViewModel.
' The tuition applicant setter raises change notifications for the value and its dependants, then
' marks the model, the item and, for attached items, the collection as modified.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RemissionEvidenceViewModel : Inherits ListModifyItemBaseViewModel

#Region "Collection Code"

    ''' <summary>
    ''' Delegates to the owning collection, so every item in a collection reports that collection's
    ''' root. An item built without a collection has no root and yields Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>Overloaded Constructure</summary>
    Public Sub New(ParentCollection As RemissionEvidenceViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' The order matters: the collection, parent, item model, lookup model and flags are all
        ' assigned before InitialiseViewModel runs at the end, so initialisation sees a fully
        ' wired item. ParentViewModel is read with the null-conditional operator, so a Nothing
        ' collection gives a Nothing parent here rather than an exception.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached items join the collection's VmList. The same Attached flag later decides
        ' whether an edit also marks the collection as modified. This line reads
        ' Me.ParentCollection, the member, not the parameter of the same name.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "RemissionEvidences"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Replaces whatever LKViewModel held with a new lookup view model of the concrete type that
    ''' LKRemissionEvidenceViewModel returns, carrying a new empty LKRemissionEvidenceModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm As New LKRemissionEvidenceViewModel
        vm.LKRemissionEvidenceModel = New LKRemissionEvidenceModel
        Me.LKViewModel = vm
    End Sub

#End Region 'Done

#Region "Tuition Applicant"

    ''' <summary>
    ''' The attribute maps this editable value to the TuitionApplicant column of
    ''' tblRemissionEvidence. It is the only member in this class with a setter.
    ''' </summary>
    <VSEditor("tblRemissionEvidence", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid?
        Get
            ' In design mode a fixed value is returned before any model or lookup is touched, so
            ' the property can be read without data.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The item model takes priority. When it exists, its value is returned as it is,
            ' including Nothing, and the lookup view model is never consulted.
            If ItemModel IsNot Nothing Then
                If ItemModel.TuitionApplicant.HasValue Then
                    Return ItemModel.TuitionApplicant
                Else
                    Return Nothing
                End If
            End If
            ' Without an item model, the value is read by property name from the lookup view
            ' model. With neither source, the result is Nothing.
            If LKRemissionEvidenceViewModel IsNot Nothing Then
                Return LKRemissionEvidenceViewModel.GetValue(Of Guid?)(NameOf(TuitionApplicant))
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Writes need an item model. Without one, the assignment is silently ignored: nothing
            ' is raised, marked or reported.
            If ItemModel Is Nothing Then Exit Property
            ' The previous value is captured before ChangePropertyValue updates the model field,
            ' so PropertyModified at the end can be given the value that was replaced.
            Dim OldValue As Guid? = ItemModel.TuitionApplicant
            ' Notifications fire only when ChangePropertyValue reports a change. The visibility
            ' member is raised as well because in browse mode it depends on whether a value
            ' exists. The lookup-related property is raised by a literal name, so renaming that
            ' property means updating this string.
            If ChangePropertyValue(ItemModel.TuitionApplicant, value, NameOf(TuitionApplicant)) Then
                RaisePropertyChanged(NameOf(TuitionApplicant))
                RaisePropertyChanged(NameOf(TuitionApplicant_Visible))
                RaisePropertyChanged("TuitionApplicant_TuitionApplicantLK")
            End If
            ' This marking runs on every assignment that gets past the model check, whether or not
            ' the value changed. It marks the model, the collection (only for attached items) and
            ' this item, and then passes the old value to PropertyModified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(TuitionApplicant), OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label from UserGetLabelDsc wins. Otherwise the language string keyed by the
    ''' property name is used, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim TuitionApplicantLabel As String = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant), TuitionApplicantLabel) Then
                Return TuitionApplicantLabel
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(TuitionApplicant), "Tuition Applicant")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the value: it is checked exactly when a value exists.
    ''' </summary>
    Public Property TuitionApplicant_IsChecked As Boolean
        Get
            Return TuitionApplicant.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = TuitionApplicant.HasValue
            ' Only unchecking changes the data. False clears the value through the
            ' TuitionApplicant setter, which brings that setter's own notifications and modified
            ' marking. True leaves the value untouched. In both cases the previous checked state
            ' is reported to PropertyModified.
            If Not value Then TuitionApplicant = Nothing
            RaisePropertyChanged(NameOf(TuitionApplicant_IsChecked))
            RaisePropertyChanged(NameOf(TuitionApplicant_Visible))
            PropertyModified(NameOf(TuitionApplicant_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            ' User code decides first. Hide and Show are final, and any result not listed hides
            ' the field. When user code leaves it unspecified, browse mode shows the field only if
            ' a value exists, and every other view mode shows it. For example, an empty applicant
            ' is hidden while browsing but shown while editing.
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        If TuitionApplicant.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            ' A user-defined tooltip is used unless it is empty. In VB a Nothing string also
            ' equals "", so Nothing falls through to the language string too.
            Dim TuitionApplicantToolTip As String = UserDefinedToolTip(NameOf(TuitionApplicant))
            If TuitionApplicantToolTip = "" Then
                TuitionApplicantToolTip = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            End If
            Return TuitionApplicantToolTip
        End Get
    End Property

#End Region 'Done


#Region "Lookup Referenced Variables MUST BE USER EDITABLE"
    ''' <summary>
    ''' Hands back the base LKViewModel as the concrete lookup type that InitLookupViewModel
    ''' creates. The TuitionApplicant getter reads from it when there is no item model.
    ''' </summary>
    Public ReadOnly Property LKRemissionEvidenceViewModel As LKRemissionEvidenceViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region

#Region "GroupMemberID GroupID (tblGroupMember . GroupID)"

    ''' <summary>
    ''' Read-only mirror of the group member's GroupID. Every GroupMemberID_ value below follows the
    ''' same pattern: in design mode it returns a fixed value, without a lookup it returns Nothing,
    ''' and otherwise it returns the lookup's field.
    ''' </summary>
    <VSEditor("tblGroupMember", "GroupID")>
    Public ReadOnly Property GroupMemberID_GroupID As Guid
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup is read once into a local, so the null check and the field read use the
            ' same object.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.GroupID
        End Get
    End Property

    ''' <summary>
    ''' The two keys differ. The user label is looked up as GroupMemberID_GroupID, while the
    ''' language fallback uses the bare column name GroupID. This lets fields that share a column
    ''' name share one translation.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupID_Label() As String
        Get
            Dim GroupIDLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_GroupID", GroupIDLabel) Then
                Return GroupIDLabel
            End If
            Return XperiosLanguage.GetLanguageString("GroupID", "Group ID")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_GroupID_Visible As Boolean
        Get
            ' Unlike the other mirrored fields, an unspecified setting shows this one in every
            ' view mode, browse included, because both branches return True.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_GroupID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Done

#Region "GroupMemberID PupilID (tblGroupMember . PupilID)"

    <VSEditor("tblGroupMember", "PupilID")>
    Public ReadOnly Property GroupMemberID_PupilID As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            ' Nullable, so the Nothing returned when there is no lookup reaches callers as an
            ' empty value. The browse visibility rule below relies on that.
            Return LKVM.PupilID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_PupilID_Label() As String
        Get
            Dim PupilIDLabel As String = ""
            ' The user label key is a literal that matches NameOf(GroupMemberID_PupilID). Renaming
            ' the property therefore needs this string updated by hand.
            If UserGetLabelDsc("GroupMemberID_PupilID", PupilIDLabel) Then
                Return PupilIDLabel
            End If
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_PupilID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Browse mode hides the pupil whenever the mirrored value is Nothing, and
                        ' that covers both an empty field and a missing lookup.
                        If GroupMemberID_PupilID.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Done

#Region "GroupMemberID Status (tblGroupMember . Status)"

    ''' <summary>GroupMemberID_Status</summary>
    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public ReadOnly Property GroupMemberID_Status As String
        Get
            If IsDesignMode Then Return "A"
            ' The status is a single character, limited to one by the attribute's MaxLength. It is
            ' Nothing when there is no lookup.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.Status
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Formatted As String
        Get
            Dim StatusFormatted As String = ""
            ' A user-defined format replaces the built-in code mapping entirely.
            If UserGetFormattedValue(NameOf(GroupMemberID_Status), StatusFormatted) Then
                Return StatusFormatted
            End If
            ' A Nothing code is answered before the Select Case and gives an empty string.
            If GroupMemberID_Status Is Nothing Then Return ""
            ' Maps each one-letter status code to its display text. For example, "W" gives
            ' "Waiting List" and "Z" gives "Progressing". Any code not listed here gives an empty
            ' string, as a Nothing code does.
            Select Case GroupMemberID_Status
                Case "A"
                    Return "Active"
                Case "C"
                    Return "Cancelled Application"
                Case "D"
                    Return "Offer Declined"
                Case "E"
                    Return "Evaluating"
                Case "L"
                    Return "Considering"
                Case "M"
                    Return "Modification Requested"
                Case "O"
                    Return "Offered"
                Case "R"
                    Return "Requested Cancellation"
                Case "S"
                    Return "Submitted For Audition"
                Case "V"
                    Return "Validation Required"
                Case "W"
                    Return "Waiting List"
                Case "Z"
                    Return "Progressing"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Label() As String
        Get
            Dim StatusLabel As String = ""
            ' The user key is the full property name, but the language lookup uses the bare column
            ' name Status.
            If UserGetLabelDsc("GroupMemberID_Status", StatusLabel) Then
                Return StatusLabel
            End If
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        ' In VB, comparing a Nothing string with "" gives True. A missing status
                        ' and an empty one therefore both hide the field while browsing.
                        If GroupMemberID_Status = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Active_Visible As Boolean
        Get
            ' Visibility for one status option, keyed by its own literal name for
            ' UserCodeCheckVisibility rather than by any property. With no user setting the option
            ' is shown, and an unrecognised result hides it. Every option flag below follows this
            ' rule.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Active")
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

    Public ReadOnly Property GroupMemberID_Status_Cancelled_Visible As Boolean
        Get
            ' The key ends in Cancelled, while the display text for code "C" is Cancelled
            ' Application. User settings must use the key exactly as written here.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Cancelled")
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

    Public ReadOnly Property GroupMemberID_Status_OfferDeclined_Visible As Boolean
        Get
            ' The key is OfferDeclined, matching the code "D" text with its words reversed.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_OfferDeclined")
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

    Public ReadOnly Property GroupMemberID_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Evaluating")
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

    Public ReadOnly Property GroupMemberID_Status_Considering_Visible As Boolean
        Get
            ' The key is Considering, which pairs with code "L" in the formatted mapping, not with
            ' a code starting with C.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Considering")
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

    Public ReadOnly Property GroupMemberID_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_ModificationRequested")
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

    Public ReadOnly Property GroupMemberID_Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Offered")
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

    Public ReadOnly Property GroupMemberID_Status_RequestedCancellation_Visible As Boolean
        Get
            ' The key is RequestedCancellation, the words of the code "R" text run together.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_RequestedCancellation")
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

    Public ReadOnly Property GroupMemberID_Status_SubmittedAudition_Visible As Boolean
        Get
            ' The key is SubmittedAudition, shortened from the Submitted For Audition text of code
            ' "S", so a user setting must use this shorter form.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_SubmittedAudition")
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

    Public ReadOnly Property GroupMemberID_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_ValidationRequired")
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

    Public ReadOnly Property GroupMemberID_Status_Waiting_Visible As Boolean
        Get
            ' The key is Waiting, shortened from the Waiting List text of code "W".
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Waiting")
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

    Public ReadOnly Property GroupMemberID_Status_Progressing_Visible As Boolean
        Get
            ' The key is Progressing, which pairs with code "Z".
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Progressing")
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


#End Region 'Done

#Region "GroupMemberID StartDate (tblGroupMember . StartDate)"

    ''' <summary>GroupMemberID_StartDate</summary>
    <VSEditor("tblGroupMember", "StartDate")>
    Public ReadOnly Property GroupMemberID_StartDate As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Mirrors the lookup's StartDate. A Nothing result leaves the formatted text empty and
            ' hides the field while browsing.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.StartDate
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_StartDate_Formatted As String
        Get
            Dim StartDateFormatted As String = ""
            ' A user-defined format wins outright, even over a missing date.
            If UserGetFormattedValue(NameOf(GroupMemberID_StartDate), StartDateFormatted) Then
                Return StartDateFormatted
            End If
            ' Without a user format, a date is shown in the current UI culture as a two-digit day,
            ' the culture's abbreviated month name and a two-digit year, joined by hyphens. With
            ' no date, the still-empty string from above is returned.
            If GroupMemberID_StartDate.HasValue Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_StartDate)
            Else
                Return StartDateFormatted
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_StartDate_Label() As String
        Get
            Dim StartDateLabel As String = ""
            ' NameOf is used here while several other fields pass the same text as a literal. Both
            ' produce the same key.
            If UserGetLabelDsc(NameOf(GroupMemberID_StartDate), StartDateLabel) Then
                Return StartDateLabel
            End If
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Browse mode shows the date only when one exists. Editing modes always
                        ' show it.
                        If GroupMemberID_StartDate.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Done

#Region "GroupMemberID FinishDate (tblGroupMember . FinishDate)"

    ''' <summary>GroupMemberID_FinishDate</summary>
    <VSEditor("tblGroupMember", "FinishDate")>
    Public ReadOnly Property GroupMemberID_FinishDate As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Mirrors the lookup's FinishDate in the same way as the start date.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.FinishDate
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_FinishDate_Formatted As String
        Get
            Dim FinishDateFormatted As String = ""
            ' Formatting follows GroupMemberID_StartDate_Formatted exactly, including the empty
            ' result when there is no date.
            If UserGetFormattedValue(NameOf(GroupMemberID_FinishDate), FinishDateFormatted) Then
                Return FinishDateFormatted
            End If
            If GroupMemberID_FinishDate.HasValue Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_FinishDate)
            Else
                Return FinishDateFormatted
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_FinishDate_Label() As String
        Get
            Dim FinishDateLabel As String = ""
            If UserGetLabelDsc(NameOf(GroupMemberID_FinishDate), FinishDateLabel) Then
                Return FinishDateLabel
            End If
            Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_FinishDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        ' The browse rule matches the start date: the field is hidden when there
                        ' is no finish date.
                        If GroupMemberID_FinishDate.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Done

#Region "GroupMemberID Subject (tblGroupMember . Subject)"

    <VSEditor("tblGroupMember", "Subject")>
    Public ReadOnly Property GroupMemberID_Subject As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Mirrors the lookup's Subject as a nullable value, so a missing lookup and an empty
            ' subject both come back as Nothing.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.Subject
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Subject_Label() As String
        Get
            Dim SubjectLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Subject", SubjectLabel) Then
                Return SubjectLabel
            End If
            Return XperiosLanguage.GetLanguageString("Subject", "Subject")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Subject))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Browse mode hides the subject when it has no value.
                        If GroupMemberID_Subject.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Done

#Region "GroupMemberID Part (tblGroupMember . Part)"

    ''' <summary>GroupMemberID_Part</summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_Part As String
        Get
            If IsDesignMode Then Return "(Part Value)"
            ' Mirrors the lookup's Part, a string limited by the attribute to 50 characters.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.Part
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Part_Label() As String
        Get
            Dim PartLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Part", PartLabel) Then
                Return PartLabel
            End If
            Return XperiosLanguage.GetLanguageString("Part", "Part")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Part_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Part))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Because Nothing equals "" in VB, browse mode hides the part when it is
                        ' empty or missing, including when there is no lookup.
                        If GroupMemberID_Part = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Done

#Region "GroupMemberID MemberNo (tblGroupMember . MemberNo)"

    ''' <summary>GroupMemberID_MemberNo</summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_MemberNo As String
        Get
            If IsDesignMode Then Return "(MemberNo Value)"
            ' Mirrors the lookup's MemberNo, limited by the attribute to 20 characters.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.MemberNo
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_MemberNo_Label() As String
        Get
            Dim MemberNoLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_MemberNo", MemberNoLabel) Then
                Return MemberNoLabel
            End If
            Return XperiosLanguage.GetLanguageString("MemberNo", "Member No")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_MemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_MemberNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        ' The same Nothing-or-empty rule hides the member number while browsing.
                        If GroupMemberID_MemberNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Done

#Region "GroupMemberID Notes (tblGroupMember . Notes)"

    ''' <summary>GroupMemberID_Notes</summary>
    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Notes As String
        Get
            If IsDesignMode Then Return "(Notes Value)"
            ' Mirrors the lookup's Notes, limited by the attribute to 255 characters.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.Notes
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Notes_Label() As String
        Get
            Dim NotesLabel As String = ""
            ' The user key is the full property name, and the language fallback uses the bare
            ' column name Notes.
            If UserGetLabelDsc("GroupMemberID_Notes", NotesLabel) Then
                Return NotesLabel
            End If
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Browse Then
                        ' Notes that are empty or missing are hidden while browsing. Editing modes
                        ' show the field regardless.
                        If GroupMemberID_Notes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Done

#Region "GroupMemberID Booker (tblGroupMember . Booker)"

    <VSEditor("tblGroupMember", "Booker")>
    Public ReadOnly Property GroupMemberID_Booker As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Mirrors the group member's Booker from the same lookup, returning Nothing when no
            ' lookup is available.
            Dim LKVM = GroupMemberID_GroupMemberLK
            If LKVM Is Nothing Then Return Nothing
            Return LKVM.Booker
        End Get
    End Property

#End Region

End Class

' Exposes one group-member record's fields to data binding, with a visibility flag, label and
' tooltip for each field. Each value getter reads from ItemModel when one is attached, falls back
' to LKGroupMemberViewModel by column name when it is not, and returns fixed values in design
' mode. Each value setter writes through ChangePropertyValue, which supplies the old value and the
' change result. It then raises change notifications for the field and its dependent _Visible and
' lookup properties, and flags the model, the parent collection and this view model as modified.
' Labels and tooltips prefer user-defined text and fall back to language strings with built-in
' English defaults.
Option Strict On
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

    ''' <summary>
    ''' Maps the user-code visibility result for "Status_ValidationRequired" to a Boolean. Hide
    ''' gives False, and both Show and Notspecified give True, so user code can only hide this
    ''' element by answering Hide explicitly.
    ''' </summary>
    public ReadOnly Property Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' -- DEFAULT WHEN CODE IS SILENT ON VISIBILITY
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that matches none of the
            ' three cases above, so an unrecognised answer hides the element rather than showing
            ' it.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same mapping as the validation flag, keyed on "Status_Waiting". With no user-code opinion
    ''' the element is shown.
    ''' </summary>
    Public ReadOnly Property Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' -- DEFAULT WHEN CODE IS SILENT ON VISIBILITY
                    Return True
            End Select
            ' Only an enum value outside Hide, Show and Notspecified lands here, and it hides the
            ' element.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same mapping keyed on "Status_Progressing". The three Status flags are independent, so
    ''' several can be True at once.
    ''' </summary>
    Public ReadOnly Property Status_Progressing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' -- DEFAULT WHEN CODE IS SILENT ON VISIBILITY
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip wins when it is non-empty. Otherwise the language string
    ''' "Status_ToolTip" is used, with "Enter Status" as its default.
    ''' </summary>
    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("Status")
            ' VB's "=" treats Nothing as equal to "", so a Nothing returned by UserDefinedToolTip
            ' also falls through to the language lookup.
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            Return tmp
        End Get
    End Property

    <VSEditor("tblGroupMember", "Subject")>
    Public Property Subject As Nullable(Of Guid)
        Get
            ' In design mode a fixed Guid is returned before any model is touched, so the designer
            ' can render the field with no ItemModel or lookup source present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Both branches yield a Nullable(Of Guid), so callers get an empty Nullable, not
                ' an exception, when the record has no Subject.
                If ItemModel.Subject.HasValue Then Return ItemModel.Subject
                Return Nothing
            Else
                ' Without an ItemModel, the value is read by column name "Subject" from
                ' LKGroupMemberViewModel. If neither source exists, the result is an empty
                ' Nullable.
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Subject")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' Writes are only possible through ItemModel. When the view model is backed only by
            ' LKGroupMemberViewModel, an assignment is dropped silently and raises no
            ' notifications.
            If ItemModel Is Nothing Then Exit Property
            ' Captures the old value before ChangePropertyValue overwrites the field ByRef, so
            ' PropertyModified below receives the previous value and not the new one.
            Dim tmp = ItemModel.Subject
            ' Notifications fire only when ChangePropertyValue reports a change. Subject_Visible
            ' and Subject_SubjectLK are raised too, because visibility in Update mode and the
            ' lookup selection both depend on Subject.
            If Me.ChangePropertyValue(ItemModel.Subject, value, "Subject") = True Then
                RaisePropertyChanged("Subject")
                RaisePropertyChanged("Subject_Visible")
                RaisePropertyChanged("Subject_SubjectLK")
            End If
            ' These three flagging steps run whether or not the value actually changed, so
            ' assigning the current value again still marks the model, the parent collection (when
            ' Attached) and this view model as modified.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' Called last, after ItemModel already holds the new value. It receives the field
            ' name, the captured old value and True.
            PropertyModified("Subject", tmp, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim Tmp As String = ""
            ' UserGetLabelDsc gets the first chance to supply the label in Tmp. Only when it
            ' returns False is the language string "Subject" used, defaulting to "Subject".
            ' Subject_IsChecked also uses this label in its message title.
            If UserGetLabelDsc("Subject", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Subject", "Subject")
            Return Tmp
        End Get
    End Property

    ''' <summary>
    ''' Presents Subject as a checkbox. It reads as checked exactly when Subject has a value.
    ''' Setting it either clears Subject or picks a lookup entry.
    ''' </summary>
    Public Property Subject_IsChecked As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(value As Boolean)
            ' Records the checked state before the change so PropertyModified can report the old
            ' Boolean.
            Dim tmp As Boolean = Subject.HasValue
            If value = False Then
                ' Unchecking goes through the Subject setter, so that setter's notifications and
                ' modified flags apply here as well.
                Subject = Nothing
            Else
                ' With no lookup entries there is nothing to select. A message is shown and
                ' Subject stays unset, so after the notifications below Subject_IsChecked still
                ' reads False even though True was assigned.
                If AvailableSubjectLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
                Else
                    ' Checking always selects the first available lookup entry, even when Subject
                    ' already had a value. Re-checking an already-checked box therefore replaces
                    ' the current Subject with AvailableSubjectLK(0).
                    Subject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged("Subject_SubjectLK")
                End If
            End If
            ' These notifications are raised on every assignment, including the empty-lookup case,
            ' so bound checkboxes re-read the real state and revert if nothing was selected.
            RaisePropertyChanged("Subject_IsChecked")
            RaisePropertyChanged("Subject_Visible")
            PropertyModified("Subject_IsChecked", tmp, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            ' Works like the Status flags, but with an extra rule when user code gives no answer.
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Update view mode an unset Subject is hidden. For example, with Update
                    ' mode, Subject Nothing and Notspecified, the result is False. Setting Subject
                    ' makes it True, and in any other view mode it is True regardless of Subject.
                    If ViewMode = TortenixCoreEnums.FormViewMode.Update Then
                        If Subject.HasValue = False Then
                            Return False
                        End If
                    End If
                    ' -- DEFAULT WHEN CODE IS SILENT ON VISIBILITY
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Subject_ToolTip As String
        Get
            ' Uses the user-defined "Subject" tooltip if it is non-empty (Nothing counts as
            ' empty). Otherwise it uses language string "Subject_ToolTip", defaulting to "Enter
            ' Subject".
            Dim tmp As String = Me.UserDefinedToolTip("Subject")
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Subsidy with the same read path as Subject: design-mode Guid first, then
    ''' ItemModel, then LKGroupMemberViewModel by column "Subsidy", then an empty Nullable.
    ''' </summary>
    Public Overrides Property Subsidy As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Subsidy.HasValue Then Return ItemModel.Subsidy
                Return Nothing
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Subsidy")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' Subsidy follows the same write rules as Subject. It is ignored without an ItemModel,
            ' notifies only on a real change, and flags modified on every assignment.
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.Subsidy
            If Me.ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") = True Then
                RaisePropertyChanged("Subsidy")
                ' Subsidy_Visible and Subsidy_SubsidyLK are re-raised along with the value so that
                ' dependent visibility and lookup bindings refresh together.
                RaisePropertyChanged("Subsidy_Visible")
                RaisePropertyChanged("Subsidy_SubsidyLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' The old Subsidy captured before the write is passed here after the model already
            ' holds the new value.
            PropertyModified("Subsidy", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim Tmp As String = ""
            ' The label comes from user code first, then from language string "Subsidy" with
            ' default "Subsidy".
            If UserGetLabelDsc("Subsidy", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Return Tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            ' The tooltip falls back to language string "Subsidy_ToolTip" ("Enter Subsidy") when
            ' the user-defined text is Nothing or "".
            Dim tmp As String = Me.UserDefinedToolTip("Subsidy")
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            Return tmp
        End Get
    End Property

    Public Overrides Property Tags As String
        Get
            ' In design mode a literal sample string is returned so the designer shows text in the
            ' field.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If ItemModel IsNot Nothing Then
                ' Unlike the Guid fields, the model value is returned as is, so Tags can be
                ' Nothing when the record has none.
                Return ItemModel.Tags
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("Tags")
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' An assigned Nothing is ignored entirely, with no notification or modified flag, so
            ' this setter cannot clear Tags to Nothing. Assigning "" does go through.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.Tags
            ' Only "Tags" itself is notified. No _Visible or lookup property is raised for this
            ' field.
            If Me.ChangePropertyValue(ItemModel.Tags, value, "Tags") = True Then
                RaisePropertyChanged("Tags")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' Receives the old Tags captured before the write.
            PropertyModified("Tags", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim Tmp As String = ""
            ' The label uses user code first, then language string "Tags" with default "Tags".
            If UserGetLabelDsc("Tags", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return Tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            ' The tooltip falls back to "Tags_ToolTip" ("Enter Tags") when no user-defined text
            ' exists.
            Dim tmp As String = Me.UserDefinedToolTip("Tags")
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Term1InvoiceLineID through Term6InvoiceLineID share one pattern. Each reads ItemModel's
    ''' matching column, or LKGroupMemberViewModel by the same column name, and returns a fixed Guid
    ''' in design mode.
    ''' </summary>
    Public Overrides Property Term1InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term1InvoiceLineID.HasValue Then Return ItemModel.Term1InvoiceLineID
                Return Nothing
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Term1InvoiceLineID")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' As with the other Guid fields, writes need an ItemModel. The old value is captured
            ' first, notifications depend on ChangePropertyValue, and the modified flags are set
            ' unconditionally.
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.Term1InvoiceLineID
            If Me.ChangePropertyValue(ItemModel.Term1InvoiceLineID, value, "Term1InvoiceLineID") = True Then
                RaisePropertyChanged("Term1InvoiceLineID")
                RaisePropertyChanged("Term1InvoiceLineID_Visible")
                ' Besides the value, the setter raises Term1InvoiceLineID_Visible and the lookup
                ' property Term1InvoiceLineID_Term1InvoiceLineIDLK so their bindings re-evaluate.
                RaisePropertyChanged("Term1InvoiceLineID_Term1InvoiceLineIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("Term1InvoiceLineID", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term1InvoiceLineID_Label As String
        Get
            Dim Tmp As String = ""
            ' The language fallback supplies the spaced default "Term 1 Invoice Line ID" when user
            ' code provides no label.
            If UserGetLabelDsc("Term1InvoiceLineID", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            Return Tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Term1InvoiceLineID_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("Term1InvoiceLineID")
            ' The tooltip default is "Enter Term 1 Invoice Line ID" when the user-defined tooltip
            ' is empty.
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Term1InvoiceLineID_ToolTip", "Enter Term 1 Invoice Line ID")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The term 2 value is read the same way as term 1, from column "Term2InvoiceLineID".
    ''' </summary>
    Public Overrides Property Term2InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term2InvoiceLineID.HasValue Then Return ItemModel.Term2InvoiceLineID
                Return Nothing
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Term2InvoiceLineID")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.Term2InvoiceLineID
            ' The term 2 notifications cover the value, its _Visible flag and its own lookup
            ' property, and fire only on an actual change.
            If Me.ChangePropertyValue(ItemModel.Term2InvoiceLineID, value, "Term2InvoiceLineID") = True Then
                RaisePropertyChanged("Term2InvoiceLineID")
                RaisePropertyChanged("Term2InvoiceLineID_Visible")
                RaisePropertyChanged("Term2InvoiceLineID_Term2InvoiceLineIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' The old term 2 value goes to PropertyModified after the model flags are set.
            PropertyModified("Term2InvoiceLineID", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term2InvoiceLineID_Label As String
        Get
            Dim Tmp As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            Return Tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Term2InvoiceLineID_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("Term2InvoiceLineID")
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Term2InvoiceLineID_ToolTip", "Enter Term 2 Invoice Line ID")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The term 3 getter follows the term 1 path for column "Term3InvoiceLineID".
    ''' </summary>
    Public Overrides Property Term3InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term3InvoiceLineID.HasValue Then Return ItemModel.Term3InvoiceLineID
                Return Nothing
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Term3InvoiceLineID")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.Term3InvoiceLineID
            ' The term 3 setter raises the value, Term3InvoiceLineID_Visible and the term 3 lookup
            ' property only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(ItemModel.Term3InvoiceLineID, value, "Term3InvoiceLineID") = True Then
                RaisePropertyChanged("Term3InvoiceLineID")
                RaisePropertyChanged("Term3InvoiceLineID_Visible")
                RaisePropertyChanged("Term3InvoiceLineID_Term3InvoiceLineIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' The old term 3 value, captured before ChangePropertyValue, is reported here.
            PropertyModified("Term3InvoiceLineID", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term3InvoiceLineID_Label As String
        Get
            Dim Tmp As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            Return Tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Term3InvoiceLineID_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("Term3InvoiceLineID")
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Term3InvoiceLineID_ToolTip", "Enter Term 3 Invoice Line ID")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The term 4 getter follows the same path for column "Term4InvoiceLineID", with an empty
    ''' Nullable when no source has it.
    ''' </summary>
    Public Overrides Property Term4InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term4InvoiceLineID.HasValue Then Return ItemModel.Term4InvoiceLineID
                Return Nothing
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Term4InvoiceLineID")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' Without an ItemModel, a term 4 assignment is dropped with no notification.
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.Term4InvoiceLineID
            If Me.ChangePropertyValue(ItemModel.Term4InvoiceLineID, value, "Term4InvoiceLineID") = True Then
                RaisePropertyChanged("Term4InvoiceLineID")
                RaisePropertyChanged("Term4InvoiceLineID_Visible")
                RaisePropertyChanged("Term4InvoiceLineID_Term4InvoiceLineIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' The old term 4 value is reported after the modified flags, which are set even for an
            ' unchanged value.
            PropertyModified("Term4InvoiceLineID", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term4InvoiceLineID_Label As String
        Get
            Dim Tmp As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            Return Tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Term4InvoiceLineID_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("Term4InvoiceLineID")
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Term4InvoiceLineID_ToolTip", "Enter Term 4 Invoice Line ID")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The term 5 getter follows the same path for column "Term5InvoiceLineID".
    ''' </summary>
    Public Overrides Property Term5InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term5InvoiceLineID.HasValue Then Return ItemModel.Term5InvoiceLineID
                Return Nothing
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Term5InvoiceLineID")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.Term5InvoiceLineID
            ' The term 5 setter notifies its value, _Visible flag and lookup property on a real
            ' change only.
            If Me.ChangePropertyValue(ItemModel.Term5InvoiceLineID, value, "Term5InvoiceLineID") = True Then
                RaisePropertyChanged("Term5InvoiceLineID")
                RaisePropertyChanged("Term5InvoiceLineID_Visible")
                RaisePropertyChanged("Term5InvoiceLineID_Term5InvoiceLineIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' The previous term 5 value, captured before the write, is passed on here.
            PropertyModified("Term5InvoiceLineID", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term5InvoiceLineID_Label As String
        Get
            Dim Tmp As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            Return Tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Term5InvoiceLineID_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("Term5InvoiceLineID")
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Term5InvoiceLineID_ToolTip", "Enter Term 5 Invoice Line ID")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The term 6 getter follows the same path for column "Term6InvoiceLineID".
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term6InvoiceLineID.HasValue Then Return ItemModel.Term6InvoiceLineID
                Return Nothing
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Term6InvoiceLineID")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.Term6InvoiceLineID
            ' The term 6 setter raises the value, Term6InvoiceLineID_Visible and the term 6 lookup
            ' property when the value changes.
            If Me.ChangePropertyValue(ItemModel.Term6InvoiceLineID, value, "Term6InvoiceLineID") = True Then
                RaisePropertyChanged("Term6InvoiceLineID")
                RaisePropertyChanged("Term6InvoiceLineID_Visible")
                RaisePropertyChanged("Term6InvoiceLineID_Term6InvoiceLineIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' The old term 6 value is reported last, after the model and collection are flagged.
            PropertyModified("Term6InvoiceLineID", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_Label As String
        Get
            Dim Tmp As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            Return Tmp
        End Get
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_ToolTip As String
        Get
            Dim tmp As String = Me.UserDefinedToolTip("Term6InvoiceLineID")
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Term6InvoiceLineID_ToolTip", "Enter Term 6 Invoice Line ID")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' TransferedFrom is read like the other Guid fields, from ItemModel or from
    ''' LKGroupMemberViewModel column "TransferedFrom", with a fixed Guid in design mode.
    ''' </summary>
    Public Overrides Property TransferedFrom As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.TransferedFrom.HasValue Then Return ItemModel.TransferedFrom
                Return Nothing
            Else
                If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("TransferedFrom")
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property
            Dim tmp = ItemModel.TransferedFrom
            ' Unlike Subject, Subsidy and the term fields, this setter raises only the value and
            ' TransferedFrom_Visible. No lookup property is notified.
            If Me.ChangePropertyValue(ItemModel.TransferedFrom, value, "TransferedFrom") = True Then
                RaisePropertyChanged("TransferedFrom")
                RaisePropertyChanged("TransferedFrom_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' The old TransferedFrom, captured before the write, is passed here. The model, the
            ' collection (when Attached) and this view model are flagged as modified even when the
            ' value was unchanged.
            PropertyModified("TransferedFrom", tmp, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransferedFrom_Label As String
        Get
            Dim Tmp As String = ""
            ' The label comes from user code first, then from language string "TransferedFrom"
            ' with default "Transfered From". This file defines no TransferedFrom tooltip
            ' override.
            If UserGetLabelDsc("TransferedFrom", Tmp) = False Then Tmp = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            Return Tmp
        End Get
    End Property

#End Region

End Class

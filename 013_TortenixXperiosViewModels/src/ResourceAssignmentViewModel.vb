' Presents one resource-assignment record to data-bound UI. Each column getter reads from the
' typed item model when one is set, otherwise from a lookup view model by column key, and writes
' go only into the item model. Each column is paired with label, tooltip and visibility
' properties. Date columns also get formatted-text properties, and nullable columns get check-box
' properties. These consult user hooks on the base class first and fall back to localized
' defaults. Setters push the new value through ChangePropertyValue and raise notifications for the
' value and its dependent properties, then flag the model, the item and, when attached, the parent
' collection as modified, and report the old value through PropertyModified.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Non Db Properties"

    Private m_PupilLK As List(Of LKPupilViewModel)
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_HireID_HireLK As LKHireViewModel
    Private m_ResourceID_ResourceLK As LKResourceViewModel

    'Get the parent of this item
    Public Shadows ReadOnly Property ParentCollection As ResourceAssignmentViewModelCollection
        Get
            ' The cast lets a Nothing parent through unchanged, so callers must test for Nothing;
            ' if ParentListCollection holds an object of some other type, CType throws
            ' InvalidCastException.
            Return CType(ParentListCollection, ResourceAssignmentViewModelCollection)
        End Get
    End Property


    'Get this item
    Public Shadows Property ItemModel As ResourceAssignmentModel
        Get
            ' The typed model and the base class's ItemModelBase are one and the same object, so
            ' whatever the base class assigns is what every column property here reads and writes.
            Return CType(ItemModelBase, ResourceAssignmentModel)
        End Get
        Set(value As ResourceAssignmentModel)
            ' Assigning here replaces the base-class model, and from then on every column getter
            ' reads from it ahead of any lookup view model.
            ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Getter precedence, used by every column property below: design mode gives a placeholder,
    ''' then the item model, then the lookup view model's ContactID key, and Nothing when neither
    ''' source is present.
    ''' </summary>
    <VSEditor("tblResourceAssignment", "ContactID")>
    Public Property ContactID As Guid?
        Get
            ' Design mode returns before ItemModel or the lookup is touched, so a designer surface
            ' never needs a loaded record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' A model with no contact yields Nothing rather than a default Guid, which keeps
                ' ContactID_IsChecked and View-mode visibility reporting the contact as absent.
                If ItemModel.ContactID.HasValue Then
                    Return ItemModel.ContactID
                Else
                    Return Nothing
                End If
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                ' Reached only when no item model is set; the value comes from the lookup row
                ' under the key "ContactID".
                Return LKResourceAssignmentViewModel.GetValue(Of Guid?)("ContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no item model, the write is silently dropped: a row backed only by the lookup
            ' view model cannot be edited through this property.
            If ItemModel IsNot Nothing Then
                ' The value before the change is kept so that PropertyModified can be told what it
                ' was.
                Dim temp = ItemModel.ContactID
                ' Notifications go out only when ChangePropertyValue returns True; visibility is
                ' refreshed too because in View mode it depends on whether an ID is present.
                If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                    RaisePropertyChanged("ContactID_Visible")
                    RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                ' These steps run whether or not ChangePropertyValue reported a change, so
                ' assigning the current value still marks the model, the item and an attached
                ' parent collection as modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it, so a
                ' detached item never touches ParentCollection here.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The final step hands the property name and its previous value to
                ' PropertyModified, after the model and modified flags are already updated.
                PropertyModified("ContactID", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim sLabel = ""
            ' A label supplied by UserGetLabelDsc wins; only when it returns False is the
            ' localized string for key "ContactID" used, with "Contact ID" as its fallback.
            If Not UserGetLabelDsc("ContactID", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return sLabel
        End Get
    End Property

    Public Property ContactID_IsChecked As Boolean
        Get
            ' Checked means a contact ID is present; no separate flag is stored.
            Return ContactID.HasValue
        End Get
        Set(value As Boolean)
            Dim temp = ContactID.HasValue
            ' Unchecking clears the ID through the ContactID setter, with all its change tracking;
            ' checking leaves the ID untouched, so the getter keeps reading False until an ID is
            ' actually assigned.
            If value = False Then
                ContactID = Nothing
            End If
            RaisePropertyChanged("ContactID_IsChecked")
            RaisePropertyChanged("ContactID_Visible")
            ' The previous checked state, taken before any clearing, is what PropertyModified
            ' receives.
            PropertyModified("ContactID_IsChecked", temp, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' Decision order: a user Hide or Show answer is final; Notspecified defers to
            ' ViewMode; any other answer hides. For example, Notspecified in View mode with no
            ' contact gives False, while the same record in any other mode gives True.
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty field is hidden rather than shown blank.
                            Return ContactID.HasValue
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            ' A user-defined tooltip is used unless it is the empty string, in which case the
            ' localized "ContactID_ToolTip" text is used.
            Dim sToolTip = UserDefinedToolTip("ContactID")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property DateAssigned_Formatted As String
        Get
            Dim sFormatted = ""
            ' A user formatter, when UserGetFormattedValue returns True, supplies the text;
            ' otherwise the built-in date format below applies.
            If UserGetFormattedValue("DateAssigned", sFormatted) = False Then
                ' The pattern gives a two-digit day, the UI culture's abbreviated month name and a
                ' two-digit year; it is applied even when DateAssigned is the default Date, since
                ' this column is not nullable.
                sFormatted = System.String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateAssigned)
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblResourceAssignment", "DateAssigned")>
    Public Property DateAssigned As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.DateAssigned
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                Return LKResourceAssignmentViewModel.GetValue(Of Date)("DateAssigned")
            Else
                ' Returning Nothing from a Date property yields the default Date value, which
                ' DateAssigned_Visible treats as no date.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim temp = ItemModel.DateAssigned
                ' Both the value and its formatted text are announced, so bound text showing
                ' DateAssigned_Formatted refreshes after a change.
                If ChangePropertyValue(ItemModel.DateAssigned, value, "DateAssigned") Then
                    RaisePropertyChanged("DateAssigned")
                    RaisePropertyChanged("DateAssigned_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DateAssigned", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateAssigned_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("DateAssigned", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("DateAssigned", "Date Assigned")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DateAssigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In VB, comparing a Date with Nothing compares it with the default
                            ' Date, so in View mode the field is hidden when the getter fell
                            ' through to Nothing.
                            Return Not DateAssigned = Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DateAssigned_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip("DateAssigned")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DateAssigned_ToolTip", "Enter Date Assigned")
            End If
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property DateProvided_Formatted As String
        Get
            Dim sFormatted = ""
            If UserGetFormattedValue("DateProvided", sFormatted) = False Then
                ' With no date and no user formatter, the formatted text stays the empty string.
                If DateProvided.HasValue Then
                    sFormatted = System.String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateProvided)
                End If
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblResourceAssignment", "DateProvided")>
    Public Property DateProvided As Date?
        Get
            ' Design mode shows a fixed date so the field is visible and formatted in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.DateProvided.HasValue Then
                    Return ItemModel.DateProvided
                Else
                    Return Nothing
                End If
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                ' The lookup value is read as Date? so a missing date stays Nothing instead of
                ' becoming the default Date.
                Return LKResourceAssignmentViewModel.GetValue(Of Date?)("DateProvided")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim temp = ItemModel.DateProvided
                ' Formatted text and visibility both depend on this value, so both are announced
                ' along with it.
                If ChangePropertyValue(ItemModel.DateProvided, value, "DateProvided") Then
                    RaisePropertyChanged("DateProvided")
                    RaisePropertyChanged("DateProvided_Formatted")
                    RaisePropertyChanged("DateProvided_Visible")
                End If
                ' As with ContactID, the modified flags and PropertyModified run even when the
                ' value did not change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DateProvided", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateProvided_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("DateProvided", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
            End If
            Return sLabel
        End Get
    End Property

    Public Property DateProvided_IsChecked As Boolean
        Get
            Return DateProvided.HasValue
        End Get
        Set(value As Boolean)
            Dim temp = DateProvided.HasValue
            If value = True Then
                ' Checking stamps today's date with the time part dropped, replacing any date
                ' already set; the write goes through the DateProvided setter, so its change
                ' tracking runs before the notifications below.
                DateProvided = DateTime.Now.Date
            Else
                ' Unchecking clears the date, which also empties DateProvided_Formatted.
                DateProvided = Nothing
            End If
            RaisePropertyChanged("DateProvided_IsChecked")
            RaisePropertyChanged("DateProvided_Visible")
            ' The recorded previous state is whether a date existed before this set, not the old
            ' date itself.
            PropertyModified("DateProvided_IsChecked", temp, True)
        End Set
    End Property

    Public ReadOnly Property DateProvided_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field appears only when a provided date exists.
                            Return DateProvided.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DateProvided_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip("DateProvided")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DateProvided_ToolTip", "Enter Date Provided")
            End If
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_Formatted As String
        Get
            Dim sFormatted = ""
            If UserGetFormattedValue("DateReturnDue", sFormatted) = False Then
                ' An absent return-due date gives an empty string rather than formatting Nothing.
                If DateReturnDue.HasValue Then
                    sFormatted = System.String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateReturnDue)
                End If
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblResourceAssignment", "DateReturnDue")>
    Public Property DateReturnDue As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.DateReturnDue.HasValue Then
                    Return ItemModel.DateReturnDue
                Else
                    Return Nothing
                End If
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                ' Reached only without an item model; the lookup key matches the property name.
                Return LKResourceAssignmentViewModel.GetValue(Of Date?)("DateReturnDue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim temp = ItemModel.DateReturnDue
                ' On a real change, bindings on the value, its formatted text and its visibility
                ' are all refreshed.
                If ChangePropertyValue(ItemModel.DateReturnDue, value, "DateReturnDue") Then
                    RaisePropertyChanged("DateReturnDue")
                    RaisePropertyChanged("DateReturnDue_Formatted")
                    RaisePropertyChanged("DateReturnDue_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DateReturnDue", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateReturnDue_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("DateReturnDue", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
            End If
            Return sLabel
        End Get
    End Property

    Public Property DateReturnDue_IsChecked As Boolean
        Get
            Return DateReturnDue.HasValue
        End Get
        Set(value As Boolean)
            Dim temp = DateReturnDue.HasValue
            If value = True Then
                ' As with DateProvided, checking always overwrites with today's date, even if the
                ' box was already checked and a different due date was set.
                DateReturnDue = DateTime.Now.Date
            Else
                DateReturnDue = Nothing
            End If
            RaisePropertyChanged("DateReturnDue_IsChecked")
            RaisePropertyChanged("DateReturnDue_Visible")
            ' PropertyModified receives the old checked state under the name
            ' "DateReturnDue_IsChecked", separate from the record made by the DateReturnDue setter
            ' itself.
            PropertyModified("DateReturnDue_IsChecked", temp, True)
        End Set
    End Property

    Public ReadOnly Property DateReturnDue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateReturnDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a record with no due date hides this field.
                            Return DateReturnDue.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip("DateReturnDue")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DateReturnDue_ToolTip", "Enter Date Return Due")
            End If
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property DateReturned_Formatted As String
        Get
            Dim sFormatted = ""
            If UserGetFormattedValue("DateReturned", sFormatted) = False Then
                ' Culture-aware formatting applies only to a present value; user formatting still
                ' takes priority.
                If DateReturned.HasValue Then
                    sFormatted = System.String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateReturned)
                End If
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblResourceAssignment", "DateReturned")>
    Public Property DateReturned As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.DateReturned.HasValue Then
                    Return ItemModel.DateReturned
                Else
                    Return Nothing
                End If
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                Return LKResourceAssignmentViewModel.GetValue(Of Date?)("DateReturned")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim temp = ItemModel.DateReturned
                ' The returned date drives the formatted text and View-mode visibility, so all
                ' three names are raised together.
                If ChangePropertyValue(ItemModel.DateReturned, value, "DateReturned") Then
                    RaisePropertyChanged("DateReturned")
                    RaisePropertyChanged("DateReturned_Formatted")
                    RaisePropertyChanged("DateReturned_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DateReturned", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateReturned_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("DateReturned", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("DateReturned", "Date Returned")
            End If
            Return sLabel
        End Get
    End Property

    Public Property DateReturned_IsChecked As Boolean
        Get
            Return DateReturned.HasValue
        End Get
        Set(value As Boolean)
            Dim temp = DateReturned.HasValue
            If value = True Then
                ' Checking records today as the return date through the DateReturned setter, so
                ' the model and parent collection are flagged there.
                DateReturned = DateTime.Now.Date
            Else
                DateReturned = Nothing
            End If
            RaisePropertyChanged("DateReturned_IsChecked")
            RaisePropertyChanged("DateReturned_Visible")
            PropertyModified("DateReturned_IsChecked", temp, True)
        End Set
    End Property

    Public ReadOnly Property DateReturned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateReturned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field shows only once a return date exists.
                            Return DateReturned.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DateReturned_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip("DateReturned")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DateReturned_ToolTip", "Enter Date Returned")
            End If
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblResourceAssignment", "HireID")>
    Public Property HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' No hire link on the model yields Nothing, which keeps HireID_IsChecked False and
                ' hides the field in View mode.
                If ItemModel.HireID.HasValue Then
                    Return ItemModel.HireID
                Else
                    Return Nothing
                End If
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                Return LKResourceAssignmentViewModel.GetValue(Of Guid?)("HireID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim temp = ItemModel.HireID
                ' A real change refreshes the value, its visibility and the lookup-related binding
                ' name.
                If ChangePropertyValue(ItemModel.HireID, value, "HireID") Then
                    RaisePropertyChanged("HireID")
                    RaisePropertyChanged("HireID_Visible")
                    RaisePropertyChanged("HireID_HireIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("HireID", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireID_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("HireID", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return sLabel
        End Get
    End Property

    Public Property HireID_IsChecked As Boolean
        Get
            Return HireID.HasValue
        End Get
        Set(value As Boolean)
            Dim temp = HireID.HasValue
            ' As with ContactID, only unchecking acts: the hire ID is cleared, while checking
            ' leaves the value as it is.
            If value = False Then
                HireID = Nothing
            End If
            RaisePropertyChanged("HireID_IsChecked")
            RaisePropertyChanged("HireID_Visible")
            PropertyModified("HireID_IsChecked", temp, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when no hire is linked.
                            Return HireID.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip("HireID")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the Notes column of tblResourceAssignment and gives it a
    ''' MaxLength of 1000.
    ''' </summary>
    <VSEditor("tblResourceAssignment", "Notes", MaxLength:=1000)>
    Public Property Notes As String
        Get
            ' A visible placeholder string is shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                Return LKResourceAssignmentViewModel.GetValue(Of String)("Notes")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored here: no change is made and no modification is recorded,
            ' while an empty string passes through and is stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim temp = ItemModel.Notes
                ' On a real change only the value itself is announced.
                If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then RaisePropertyChanged("Notes")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Notes", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("Notes", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In VB, Nothing = "" is True, so both a missing and an empty note
                            ' hide the field in View mode.
                            Return Not Notes = ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip("Notes")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblResourceAssignment", "ResourceAssignment")>
    Public Property ResourceAssignment As Guid
        Get
            ' Design mode returns a fixed parsed Guid before any model or lookup access.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceAssignment
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                ' The lookup exposes this identifier under the key "ID", not under the property's
                ' own name.
                Return LKResourceAssignmentViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim temp = ItemModel.ResourceAssignment
                ' On a real change only the value itself is announced, since its visibility does
                ' not depend on it.
                If ChangePropertyValue(ItemModel.ResourceAssignment, value, "ResourceAssignment") Then RaisePropertyChanged("ResourceAssignment")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ResourceAssignment", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceAssignment_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("ResourceAssignment", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ResourceAssignment", "Resource Assignment")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ResourceAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with no user decision the identifier
                    ' is visible in every view mode, even when it holds the default Guid.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceAssignment_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip("ResourceAssignment")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("ResourceAssignment_ToolTip", "Enter Resource Assignment")
            End If
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblResourceAssignment", "ResourceID")>
    Public Property ResourceID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceID
            ElseIf LKResourceAssignmentViewModel IsNot Nothing Then
                ' Without an item model the resource is read from the lookup's "ResourceID" key as
                ' a non-nullable Guid.
                Return LKResourceAssignmentViewModel.GetValue(Of Guid)("ResourceID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim temp = ItemModel.ResourceID
                ' On a real change, the value and the lookup-related binding name are announced
                ' together.
                If ChangePropertyValue(ItemModel.ResourceID, value, "ResourceID") Then
                    RaisePropertyChanged("ResourceID")
                    RaisePropertyChanged("ResourceID_ResourceIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' As in the other setters, the old value is reported after the modified flags are
                ' set.
                PropertyModified("ResourceID", temp, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("ResourceID", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like ResourceAssignment, this field stays visible in all view modes unless
                    ' user code hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceID_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip("ResourceID")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("ResourceID_ToolTip", "Enter Resource ID")
            End If
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property LKResourceAssignmentViewModel As LKResourceAssignmentViewModel
        Get
            ' DirectCast passes a Nothing LKViewModel through, which sends the column getters to
            ' their final Nothing branch; a lookup of any other type throws InvalidCastException.
            Return DirectCast(LKViewModel, LKResourceAssignmentViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' An item that is not in a collection has no root; otherwise the collection's root
            ' view model is returned.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property
#End Region

End Class

' Wraps one row of a pupil-diary query model as a bindable list item, reading and writing each
' data property through the ItemModel held behind ItemModelBase. Every setter updates the model
' and then marks the model, this item and, when attached, the parent collection as modified, so a
' single edit reaches every level before PropertyModified records the old value. Each field has
' companion properties for its label, tooltip and visibility, and some also have a formatted
' string or a checkbox toggle. These companions first ask a user hook keyed by the field name and
' fall back to a language-string lookup or a fixed rule. While design mode is on, the getters
' return fixed literals and never touch the model. The constructor must run before any property is
' used, because it wires the parent collection that RootViewModel and the attached-modified flag
' depend on.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' List-item view model for one diary row. Members used here but not declared in this class, such
''' as ItemModelBase, ParentListCollection, Attached, Modified, ViewMode and the User* hooks, come
''' from ListItemBaseViewModel or the imported namespaces.
''' </summary>
Public Class Diary_SelectPupilRecordsByDateViewModel
    Inherits ListItemBaseViewModel

#Region "Constructor"

    ''' <summary>
    ''' Links the item to its owning collection, optionally registers it in that collection's
    ''' VmList, then tags the item type and runs the shared initialisation. Passing Attach as False
    ''' gives a free-standing item that never raises the parent's Modified flag from its setters.
    ''' </summary>
    Sub New(ParentCollection As Diary_SelectPupilRecordsByDateViewModelCollection, Attach As Boolean)
        ' In design mode the parent and the Attached flag are never assigned, so ParentCollection
        ' stays unset and RootViewModel returns Nothing there.
        If Not Bootstrapper.IsDesignMode Then
            ' This assignment must come before the VmList.Add below, because ParentCollection
            ' reads ParentListCollection. Reversing the two lines would dereference an unset
            ' parent.
            Me.ParentListCollection = ParentCollection
            ' Attached is read by every setter to decide whether ParentCollection.Modified is
            ' raised as well.
            Me.Attached = Attach
            ' Only attached items join the parent's VmList. Constructing the same collection twice
            ' with Attach True adds two separate items, since nothing here checks for duplicates.
            If Attach Then
                ' Goes through the typed ParentCollection property, which now returns the
                ' collection assigned two lines above.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Set in both design and run mode, before InitialiseViewModel, so the initialisation
        ' already sees this item-type string.
        ItemTypeDsc = "Diary_SelectPupilRecordsByDates"
        ' Runs last, after the parent, the attach state and the type description are in place.
        InitialiseViewModel()
    End Sub

#End Region

#Region "Parent List Collection"

    ''' <summary>
    ''' Typed view of the base ParentListCollection field. It is Nothing in design mode, or when the
    ''' constructor was given Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Diary_SelectPupilRecordsByDateViewModelCollection
        Get
            ' Hands back the base field as this item's collection type. No copy is made; this is
            ' the same object the constructor stored.
            Return ParentListCollection
        End Get
    End Property

#End Region

#Region "Item Model"

    ''' <summary>
    ''' Typed access to the base ItemModelBase slot. Every data property below reads and writes
    ''' through this model, and each one treats a Nothing model as "no data": getters then return
    ''' Nothing or the type default, and setters do nothing.
    ''' </summary>
    Public Property ItemModel As Diary_SelectPupilRecordsByDateModel
        Get
            ' Returns whatever model object the base slot currently holds.
            Return ItemModelBase
        End Get
        Set(value As Diary_SelectPupilRecordsByDateModel)
            ' Replaces the backing model outright. No change notification is raised here, so bound
            ' fields only refresh once something else raises PropertyChanged for them.
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Tool Tip Helper"

    ''' <summary>
    ''' Each tooltip property follows the same two-step rule. UserDefinedToolTip is asked with the
    ''' bare field name, and only an empty answer falls through to the language table keyed by the
    ''' field name plus "_ToolTip", with a built-in English default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' The user hook is keyed by the field name without the "_ToolTip" suffix, while the
            ' language lookup below adds the suffix.
            Dim UserToolTip As String = UserDefinedToolTip("AcademicYear")
            ' VB string equality treats Nothing as equal to "", so the fallback also applies when
            ' the hook returns Nothing, not just an empty string.
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            ' The result is either the user's text or the language-table text; the code never
            ' returns Nothing unless GetLanguageString does.
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same lookup pattern, keyed "AcademicYearTerm" for the user hook and
    ''' "AcademicYearTerm_ToolTip" for the language table.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            ' A non-empty user tooltip wins outright; the language table is never consulted in
            ' that case.
            Dim UserToolTip As String = UserDefinedToolTip("AcademicYearTerm")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the plan-year selector, using the keys "ActivityPlanYear" and
    ''' "ActivityPlanYear_ToolTip".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ActivityPlanYear")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the integer duration field. The user hook is asked with "ActivityRateDuration".
    ''' </summary>
    Public ReadOnly Property ActivityRateDuration_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ActivityRateDuration")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("ActivityRateDuration_ToolTip", "Enter Activity Rate Duration")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the currency field AdhocPayment. It follows the same
    ''' override-then-language-table order as every tooltip here.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("AdhocPayment")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("AdhocPayment_ToolTip", "Enter Adhoc Payment")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the AllDayEvent flag, with a user override first and the language string second.
    ''' </summary>
    Public ReadOnly Property AllDayEvent_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("AllDayEvent")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("AllDayEvent_ToolTip", "Enter All Day Event")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the Assessment selector, using the keys "Assessment" and "Assessment_ToolTip".
    ''' </summary>
    Public ReadOnly Property Assessment_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Assessment")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Assessment_ToolTip", "Enter Assessment")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ContactCategory; an empty or Nothing user answer yields the language-table text.
    ''' </summary>
    Public ReadOnly Property ContactCategory_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ContactCategory")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the Cost currency field.
    ''' </summary>
    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Cost")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Description, resolved through "Description" and then "Description_ToolTip".
    ''' </summary>
    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Description")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DiaryEntryType, with the user hook first and the localised default second.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("DiaryEntryType")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("DiaryEntryType_ToolTip", "Enter Diary Entry Type")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DiaryID, using the keys "DiaryID" and "DiaryID_ToolTip".
    ''' </summary>
    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("DiaryID")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("DiaryID_ToolTip", "Enter Diary ID")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Duration, resolved the same way as the others.
    ''' </summary>
    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Duration")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for FirstName; the language default reads "Enter First Name" when no translation or
    ''' override exists.
    ''' </summary>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("FirstName")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for LastName, using the keys "LastName" and "LastName_ToolTip".
    ''' </summary>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("LastName")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Location, with the user override first.
    ''' </summary>
    Public ReadOnly Property Location_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Location")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Location_ToolTip", "Enter Location")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the MadeUp flag, using the keys "MadeUp" and "MadeUp_ToolTip".
    ''' </summary>
    Public ReadOnly Property MadeUp_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("MadeUp")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("MadeUp_ToolTip", "Enter Made Up")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Owner, resolved through the user hook and then the language table.
    ''' </summary>
    Public ReadOnly Property Owner_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Owner")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Owner_ToolTip", "Enter Owner")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PaymentType, using the keys "PaymentType" and "PaymentType_ToolTip".
    ''' </summary>
    Public ReadOnly Property PaymentType_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("PaymentType")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("PaymentType_ToolTip", "Enter Payment Type")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PupilOffset.
    ''' </summary>
    Public ReadOnly Property PupilOffset_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("PupilOffset")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("PupilOffset_ToolTip", "Enter Pupil Offset")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for RegisterKey, with the same two-stage lookup.
    ''' </summary>
    Public ReadOnly Property RegisterKey_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("RegisterKey")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("RegisterKey_ToolTip", "Enter Register Key")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the Reminder flag.
    ''' </summary>
    Public ReadOnly Property Reminder_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Reminder")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Reminder_ToolTip", "Enter Reminder")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ReminderMinutesBeforeStart. The long key must match the field name exactly for a
    ''' user override to be found.
    ''' </summary>
    Public ReadOnly Property ReminderMinutesBeforeStart_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ReminderMinutesBeforeStart")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart_ToolTip", "Enter Reminder Minutes Before Start")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for SessionNo, using the keys "SessionNo" and "SessionNo_ToolTip".
    ''' </summary>
    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("SessionNo")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for StartDateTime, resolved the same way.
    ''' </summary>
    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("StartDateTime")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Subject.
    ''' </summary>
    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Subject")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for SubLocation, using the keys "SubLocation" and "SubLocation_ToolTip".
    ''' </summary>
    Public ReadOnly Property SubLocation_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("SubLocation")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("SubLocation_ToolTip", "Enter Sub Location")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for TaskResult.
    ''' </summary>
    Public ReadOnly Property TaskResult_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TaskResult")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("TaskResult_ToolTip", "Enter Task Result")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for TeachingGroup, with the user override first.
    ''' </summary>
    Public ReadOnly Property TeachingGroup_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TeachingGroup")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("TeachingGroup_ToolTip", "Enter Teaching Group")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for VenueRoom, using the keys "VenueRoom" and "VenueRoom_ToolTip".
    ''' </summary>
    Public ReadOnly Property VenueRoom_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("VenueRoom")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("VenueRoom_ToolTip", "Enter Venue Room")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the Virtual flag, the last of the tooltip set.
    ''' </summary>
    Public ReadOnly Property Virtual_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Virtual")
            If UserToolTip = "" Then
                'standard tooltip
                UserToolTip = XperiosLanguage.GetLanguageString("Virtual_ToolTip", "Enter Virtual")
            End If
            Return UserToolTip
        End Get
    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' Overrides the base root lookup by delegating to the owning collection, so every item in one
    ''' collection reports the same root.
    ''' </summary>
    Public ReadOnly Overrides Property RootViewModel As IUpdateableViewModel
        Get
            ' Guards the design-mode case, and items built with a Nothing parent, where no
            ' collection exists to ask.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            ' The root is not cached; each read goes back to the collection, so it reflects the
            ' collection's current root.
            Return ParentCollection.RootViewModel
        End Get
    End Property

#Region "AcademicYear"

    ''' <summary>
    ''' Nullable GUID field. HasValue False means "not set", and the companion IsChecked and Visible
    ''' properties test exactly that.
    ''' </summary>
    <VSEditor("", "AcademicYear")>
    Public Property AcademicYear As System.Nullable(Of Guid)
        Get
            ' In design mode a fixed literal GUID is returned. Otherwise the model's nullable
            ' value passes through unchanged, and a missing model gives a nullable with no value,
            ' so callers never have to check ItemModel themselves.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, If(ItemModel.AcademicYear.HasValue, ItemModel.AcademicYear, Nothing), Nothing))
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Without a model the assignment is silently dropped: no notification, no modified
            ' flags and no PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' Captures the old value before ChangePropertyValue runs, so PropertyModified
                ' below receives what the field held before this assignment.
                Dim dt As System.Nullable(Of Guid) = ItemModel.AcademicYear
                'property changed default code setting the new value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.AcademicYear, value, "AcademicYear") Then
                    ' Notifications fire only when ChangePropertyValue reports a change, so
                    ' binding to the same value does not refresh the UI.
                    Me.RaisePropertyChanged("AcademicYear")
                    ' AcademicYear_Visible depends on whether the value is set while in Edit mode,
                    ' so it has to be re-evaluated whenever the value changes.
                    RaisePropertyChanged("AcademicYear_Visible")
                End If
                ' This and the next two lines run whether or not the value actually changed, so
                ' assigning the current value again still flags the row as modified.
                ItemModel.MarkAsModified()
                ' Only attached items push the change up to the collection; a detached item stays
                ' the only one marked modified.
                If Attached Then ParentCollection.Modified = True
                ' Marks this view model itself modified, separately from the model's own flag set
                ' just above.
                Modified = True
                'standard property changed management code
                PropertyModified(Of System.Nullable(Of Guid))("AcademicYear", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text: UserGetLabelDsc may fill dsc and return True; otherwise the language table is
    ''' read with the bare field name and an English default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim dsc As String = ""
            ' dsc starts as "", so a hook that returns False without writing anything still leaves
            ' a valid string for the fallback to replace.
            If UserGetLabelDsc("AcademicYear", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable field, True exactly when AcademicYear has a value.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            ' On a nullable, IsNot Nothing tests HasValue, so a set value of any GUID counts as
            ' checked.
            Return AcademicYear IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state is recorded before the change so PropertyModified can log the
            ' transition under the "_IsChecked" key.
            Dim PreviousValue As Boolean = AcademicYear IsNot Nothing
            ' Unchecking clears the field through the AcademicYear setter, which in turn marks the
            ' model and parent modified.
            If value = False Then
                AcademicYear = Nothing
            Else
                'set default value here for all types
                AcademicYear = New System.Nullable(Of Guid)
            End If
            ' Raised unconditionally, even when the state did not change, so the bound checkbox
            ' always re-reads its value.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")
            'standard property changed management code
            PropertyModified(Of Boolean)("AcademicYear_IsChecked", PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility resolution order: an explicit Hide or Show from the user hook wins. Only
    ''' Notspecified falls back to the built-in rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' The hook is keyed by the bare field name, the same key used for labels and tooltips.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Built-in rule: in Edit mode an empty AcademicYear is hidden; in any other view
                ' mode the field is always shown.
                Case CheckVisibilityEnum.Notspecified
                    ' For example, in Edit mode with AcademicYear unset, this returns False and
                    ' the field is hidden; once a value is set, it returns True.
                    If ViewMode = ViewModeEnum.Edit Then
                        Return AcademicYear IsNot Nothing
                    End If
                    ' Every non-Edit view mode reaches this line, regardless of the value.
                    Return True
            End Select
            ' Only reached if the hook returns a value outside the three handled cases.
            Return False
        End Get
    End Property

#End Region
#Region "AcademicYearTerm"

    ''' <summary>
    ''' AcademicYearTerm follows the same nullable-GUID pattern as AcademicYear: a passthrough
    ''' getter, a guarded setter, a checkbox companion and value-dependent visibility in Edit mode.
    ''' </summary>
    <VSEditor("", "AcademicYearTerm")>
    Public Property AcademicYearTerm As System.Nullable(Of Guid)
        Get
            ' Returns the model's nullable term key, a fixed literal in design mode, or no value
            ' when there is no model.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, If(ItemModel.AcademicYearTerm.HasValue, ItemModel.AcademicYearTerm, Nothing), Nothing))
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Assignments are dropped when no model is attached, leaving every modified flag
            ' untouched.
            If ItemModel IsNot Nothing Then
                ' The old value is kept for PropertyModified, which runs after the flags are set.
                Dim dt As System.Nullable(Of Guid) = ItemModel.AcademicYearTerm
                'property changed default code setting the new value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                    Me.RaisePropertyChanged("AcademicYearTerm")
                    ' Visibility in Edit mode depends on whether a term is set, so it is re-raised
                    ' together with the value.
                    RaisePropertyChanged("AcademicYearTerm_Visible")
                End If
                ' Like every setter here, this marks the row modified even when
                ' ChangePropertyValue found no change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of System.Nullable(Of Guid))("AcademicYearTerm", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for the term field, with a user override first and the language string
    ''' "AcademicYearTerm" second.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AcademicYearTerm", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' True when a term value is present.
    ''' </summary>
    Public Property AcademicYearTerm_IsChecked As Boolean
        Get
            Return AcademicYearTerm IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The prior checked state is what PropertyModified logs as the old value.
            Dim PreviousValue As Boolean = AcademicYearTerm IsNot Nothing
            If value = False Then
                ' Clearing goes through the property setter, so the usual modified propagation
                ' applies.
                AcademicYearTerm = Nothing
            Else
                'set default value here for all types
                AcademicYearTerm = New System.Nullable(Of Guid)
            End If
            ' Both the checkbox and the visibility are refreshed, because hiding in Edit mode
            ' follows the checked state.
            RaisePropertyChanged("AcademicYearTerm_IsChecked")
            RaisePropertyChanged("AcademicYearTerm_Visible")
            'standard property changed management code
            PropertyModified(Of Boolean)("AcademicYearTerm_IsChecked", PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hide and Show from the user hook are final; Notspecified hides an empty term in Edit mode
    ''' only.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Any view mode other than Edit shows the field whatever its value.
                    If ViewMode = ViewModeEnum.Edit Then
                        Return AcademicYearTerm IsNot Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ActivityPlanYear"

    ''' <summary>
    ''' ActivityPlanYear is another nullable GUID with the same read, write, checkbox and visibility
    ''' rules as AcademicYear.
    ''' </summary>
    <VSEditor("", "ActivityPlanYear")>
    Public Property ActivityPlanYear As System.Nullable(Of Guid)
        Get
            ' A missing model gives no value rather than an exception, so the visibility and
            ' checkbox companions stay safe to evaluate.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, If(ItemModel.ActivityPlanYear.HasValue, ItemModel.ActivityPlanYear, Nothing), Nothing))
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Without a model the setter has no effect at all.
            If ItemModel IsNot Nothing Then
                Dim dt As System.Nullable(Of Guid) = ItemModel.ActivityPlanYear
                'property changed default code setting the new value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                    Me.RaisePropertyChanged("ActivityPlanYear")
                    ' Kept in step with the value because Edit-mode visibility depends on
                    ' HasValue.
                    RaisePropertyChanged("ActivityPlanYear_Visible")
                End If
                ' These flags are set unconditionally after the compare-and-set, including for an
                ' unchanged value.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of System.Nullable(Of Guid))("ActivityPlanYear", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label resolves to the user text when supplied, otherwise to the language entry
    ''' "ActivityPlanYear".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlanYear", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox bound to whether ActivityPlanYear has a value.
    ''' </summary>
    Public Property ActivityPlanYear_IsChecked As Boolean
        Get
            Return ActivityPlanYear IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = ActivityPlanYear IsNot Nothing
            If value = False Then
                ' Unchecking stores no value, which also hides the field in Edit mode when
                ' visibility is not overridden.
                ActivityPlanYear = Nothing
            Else
                'set default value here for all types
                ActivityPlanYear = New System.Nullable(Of Guid)
            End If
            ' Raised even if the checked state was already what the caller asked for.
            RaisePropertyChanged("ActivityPlanYear_IsChecked")
            RaisePropertyChanged("ActivityPlanYear_Visible")
            'standard property changed management code
            PropertyModified(Of Boolean)("ActivityPlanYear_IsChecked", PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same three-way visibility rule, with the Edit-mode check on HasValue.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        Return ActivityPlanYear IsNot Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ActivityRateDuration"

    ''' <summary>
    ''' Plain Integer field. With no nullable wrapper, "unset" and zero cannot be told apart, which
    ''' drives the visibility rule below.
    ''' </summary>
    <VSEditor("", "ActivityRateDuration")>
    Public Property ActivityRateDuration As Integer
        Get
            ' In VB, Nothing converted to Integer is 0, so a row with no model reads as 0. Design
            ' mode reads as 1.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, ItemModel.ActivityRateDuration, Nothing))
        End Get
        Set(value As Integer)
            ' The setter acts only when a model exists; a value of 0 is stored like any other
            ' integer.
            If ItemModel IsNot Nothing Then
                ' Old value for PropertyModified, taken before ChangePropertyValue can alter the
                ' model.
                Dim dt As Integer = ItemModel.ActivityRateDuration
                'property changed default code setting the new value
                If ChangePropertyValue(Of Integer)(ItemModel.ActivityRateDuration, value, "ActivityRateDuration") Then
                    ' Only the value itself is re-raised here; ActivityRateDuration_Visible is not
                    ' notified by this setter.
                    Me.RaisePropertyChanged("ActivityRateDuration")
                End If
                ' Marking happens whether or not the value changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Integer)("ActivityRateDuration", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "ActivityRateDuration".
    ''' </summary>
    Public ReadOnly Property ActivityRateDuration_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRateDuration", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ActivityRateDuration", "Activity Rate Duration")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode, unless overridden, a zero duration hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityRateDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDuration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing as an Integer is 0. For example, a value of 0 gives False
                        ' (hidden) in Edit mode, while a value of 15 gives True (shown).
                        Return ActivityRateDuration <> Nothing
                    End If
                    ' Outside Edit mode the field is shown even when it is zero.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "AdhocPayment"

    ''' <summary>
    ''' Display string for AdhocPayment. A user formatter can supply the text; otherwise the value
    ''' is shown as currency in the current culture.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Formatted As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue returning False leaves s for the default formatting below.
            If UserGetFormattedValue("AdhocPayment", s) = False Then
                ' "{0:c}" uses the thread's current culture, so 1234.5 renders as "$1,234.50"
                ' under en-US. A row without a model shows a zero amount in that culture's
                ' currency format.
                s = String.Format("{0:c}", AdhocPayment)
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Decimal money field, stored directly on the model.
    ''' </summary>
    <VSEditor("", "AdhocPayment")>
    Public Property AdhocPayment As Decimal
        Get
            ' The If operator widens 1 to Decimal in design mode, and Nothing becomes 0 when no
            ' model is present.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, ItemModel.AdhocPayment, Nothing))
        End Get
        Set(value As Decimal)
            ' No model means the assignment is ignored.
            If ItemModel IsNot Nothing Then
                ' The old amount is captured for PropertyModified.
                Dim dt As Decimal = ItemModel.AdhocPayment
                'property changed default code setting the new value
                If ChangePropertyValue(Of Decimal)(ItemModel.AdhocPayment, value, "AdhocPayment") Then
                    Me.RaisePropertyChanged("AdhocPayment")
                    ' The formatted string is derived from AdhocPayment, so it is refreshed
                    ' whenever the amount changes.
                    Me.RaisePropertyChanged("AdhocPayment_Formatted")
                End If
                ' This flag, the parent flag and the item flag are all set even for an unchanged
                ' amount.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Decimal)("AdhocPayment", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, falling back to the language entry "AdhocPayment".
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AdhocPayment", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hide or Show from the hook is final. Otherwise a zero payment is hidden in Edit mode.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdhocPayment")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Decimal compared with Nothing means compared with 0, so 0.00 hides and
                        ' 0.01 shows.
                        Return AdhocPayment <> Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "AllDayEvent"

    ''' <summary>
    ''' Boolean flag. Its visibility never depends on its value, unlike the numeric and nullable
    ''' fields.
    ''' </summary>
    <VSEditor("", "AllDayEvent")>
    Public Property AllDayEvent As Boolean
        Get
            ' A row without a model reads as False, because Nothing converts to False.
            Return If(Bootstrapper.IsDesignMode, False, If(ItemModel IsNot Nothing, ItemModel.AllDayEvent, Nothing))
        End Get
        Set(value As Boolean)
            ' Setting is ignored without a model.
            If ItemModel IsNot Nothing Then
                Dim dt As Boolean = ItemModel.AllDayEvent
                'property changed default code setting the new value
                If ChangePropertyValue(Of Boolean)(ItemModel.AllDayEvent, value, "AllDayEvent") Then
                    ' Only the flag itself is re-raised, since AllDayEvent_Visible does not depend
                    ' on the value.
                    Me.RaisePropertyChanged("AllDayEvent")
                End If
                ' The row is marked modified even when the same Boolean is set again.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Boolean)("AllDayEvent", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "AllDayEvent".
    ''' </summary>
    Public ReadOnly Property AllDayEvent_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AllDayEvent", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' For this flag, Notspecified always shows it, so only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property AllDayEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllDayEvent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim vm As ViewModeEnum = ViewMode
                    ' Every view mode reaches True here when the hook gives no preference.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Assessment"

    ''' <summary>
    ''' Assessment is a nullable GUID that follows the AcademicYear pattern exactly.
    ''' </summary>
    <VSEditor("", "Assessment")>
    Public Property Assessment As System.Nullable(Of Guid)
        Get
            ' Returns a fixed literal in design mode, otherwise the model's value or no value.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, If(ItemModel.Assessment.HasValue, ItemModel.Assessment, Nothing), Nothing))
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Without a model the setter does nothing.
            If ItemModel IsNot Nothing Then
                Dim dt As System.Nullable(Of Guid) = ItemModel.Assessment
                'property changed default code setting the new value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.Assessment, value, "Assessment") Then
                    Me.RaisePropertyChanged("Assessment")
                    ' Edit-mode visibility follows HasValue, so it is refreshed with the value.
                    RaisePropertyChanged("Assessment_Visible")
                End If
                ' Flags are set whether or not the value changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of System.Nullable(Of Guid))("Assessment", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, or the language entry "Assessment".
    ''' </summary>
    Public ReadOnly Property Assessment_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Assessment", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Checked when an assessment value is present.
    ''' </summary>
    Public Property Assessment_IsChecked As Boolean
        Get
            Return Assessment IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Assessment IsNot Nothing
            If value = False Then
                ' Unchecking clears the value through the setter, which propagates the modified
                ' flags.
                Assessment = Nothing
            Else
                'set default value here for all types
                Assessment = New System.Nullable(Of Guid)
            End If
            ' The checkbox and visibility notifications are always raised by this setter.
            RaisePropertyChanged("Assessment_IsChecked")
            RaisePropertyChanged("Assessment_Visible")
            'standard property changed management code
            PropertyModified(Of Boolean)("Assessment_IsChecked", PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Edit mode hides an unset assessment unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Assessment")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        Return Assessment IsNot Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ContactCategory"

    ''' <summary>
    ''' Integer category field. Zero is indistinguishable from unset, and visibility treats it that
    ''' way.
    ''' </summary>
    <VSEditor("", "ContactCategory")>
    Public Property ContactCategory As Integer
        Get
            ' Reads as 0 when no model is attached, and as 1 in design mode.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, ItemModel.ContactCategory, Nothing))
        End Get
        Set(value As Integer)
            ' The assignment is skipped entirely without a model.
            If ItemModel IsNot Nothing Then
                Dim dt As Integer = ItemModel.ContactCategory
                'property changed default code setting the new value
                If ChangePropertyValue(Of Integer)(ItemModel.ContactCategory, value, "ContactCategory") Then
                    Me.RaisePropertyChanged("ContactCategory")
                End If
                ' Marked modified even when the category number is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Integer)("ContactCategory", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "ContactCategory".
    ''' </summary>
    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ContactCategory", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Category 0 is hidden in Edit mode when the hook is Notspecified; any other number is shown.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Integer comparison with Nothing is a comparison with 0.
                        Return ContactCategory <> Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Cost"

    ''' <summary>
    ''' Formats Cost like AdhocPayment: a user formatter first, then currency in the current
    ''' culture.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Cost", s) = False Then
                ' For example, a Cost of 12 renders as "£12.00" under en-GB; the symbol and
                ' separators come from the current culture.
                s = String.Format("{0:c}", Cost)
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Decimal cost field on the model.
    ''' </summary>
    <VSEditor("", "Cost")>
    Public Property Cost As Decimal
        Get
            ' Reads 1 in design mode and 0 without a model.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, ItemModel.Cost, Nothing))
        End Get
        Set(value As Decimal)
            ' No model means no change and no flags.
            If ItemModel IsNot Nothing Then
                Dim dt As Decimal = ItemModel.Cost
                'property changed default code setting the new value
                If ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") Then
                    Me.RaisePropertyChanged("Cost")
                    ' Cost_Formatted is derived from Cost, so it is refreshed together with it.
                    Me.RaisePropertyChanged("Cost_Formatted")
                End If
                ' Marking is unconditional after the compare.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Decimal)("Cost", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "Cost".
    ''' </summary>
    Public ReadOnly Property Cost_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Cost", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' A zero cost is hidden in Edit mode unless the user hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        Return Cost <> Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Description"

    ''' <summary>
    ''' Free-text field. The attribute carries a MaxLength, but the setter below does not check
    ''' length itself.
    ''' </summary>
    <VSEditor("", "Description", MaxLength:=1000)>
    Public Property Description As String
        Get
            ' Design mode shows a fixed literal string; without a model the getter returns
            ' Nothing.
            Return If(Bootstrapper.IsDesignMode, "(Description Value)", If(ItemModel IsNot Nothing, ItemModel.Description, Nothing))
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the field cannot be nulled through this setter.
            ' Assigning "" is how the text gets cleared.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The previous text, possibly Nothing, is what PropertyModified receives as the
                ' old value.
                Dim dt As String = ItemModel.Description
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.Description, value, "Description") Then
                    Me.RaisePropertyChanged("Description")
                End If
                ' Marked modified even when the same text is assigned again.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("Description", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "Description".
    ''' </summary>
    Public ReadOnly Property Description_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Description", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode an empty description is hidden unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Description")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' VB string comparison treats Nothing as "", so both a missing and an
                        ' empty description give False here.
                        Return Description <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "DiaryEntryType"

    ''' <summary>
    ''' Short code string whose attribute MaxLength is 1. Length is not enforced in this setter.
    ''' </summary>
    <VSEditor("", "DiaryEntryType", MaxLength:=1)>
    Public Property DiaryEntryType As String
        Get
            ' Fixed literal in design mode; the model's text, or Nothing, otherwise.
            Return If(Bootstrapper.IsDesignMode, "(DiaryEntryType Value)", If(ItemModel IsNot Nothing, ItemModel.DiaryEntryType, Nothing))
        End Get
        Set(value As String)
            ' Nothing assignments are discarded, as for every string field here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim dt As String = ItemModel.DiaryEntryType
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.DiaryEntryType, value, "DiaryEntryType") Then
                    Me.RaisePropertyChanged("DiaryEntryType")
                End If
                ' The modified flags are set even for an unchanged code.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("DiaryEntryType", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "DiaryEntryType".
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DiaryEntryType", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing entry type is hidden in Edit mode when no override applies.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryEntryType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing and "" compare equal in VB, so both hide the field.
                        Return DiaryEntryType <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "DiaryID"

    ''' <summary>
    ''' Non-nullable GUID, so there is no "no value" state and no checkbox companion.
    ''' </summary>
    <VSEditor("", "DiaryID")>
    Public Property DiaryID As Guid
        Get
            ' In design mode a fixed literal is parsed. Without a model, Nothing converts to the
            ' Guid default value.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, ItemModel.DiaryID, Nothing))
        End Get
        Set(value As Guid)
            ' Ignored when no model is attached.
            If ItemModel IsNot Nothing Then
                ' Old identifier captured for PropertyModified.
                Dim dt As Guid = ItemModel.DiaryID
                'property changed default code setting the new value
                If ChangePropertyValue(Of Guid)(ItemModel.DiaryID, value, "DiaryID") Then
                    Me.RaisePropertyChanged("DiaryID")
                End If
                ' Flags are raised whether or not the identifier changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Guid)("DiaryID", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "DiaryID".
    ''' </summary>
    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DiaryID", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for this field does not depend on its value; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim vm As ViewModeEnum = ViewMode
                    ' Any view mode yields True when the hook is Notspecified.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Duration"

    ''' <summary>
    ''' Integer duration. Zero doubles as "unset", and visibility treats it that way.
    ''' </summary>
    <VSEditor("", "Duration")>
    Public Property Duration As Integer
        Get
            ' Reads as 1 in design mode and 0 without a model.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, ItemModel.Duration, Nothing))
        End Get
        Set(value As Integer)
            ' No model means no change.
            If ItemModel IsNot Nothing Then
                Dim dt As Integer = ItemModel.Duration
                'property changed default code setting the new value
                If ChangePropertyValue(Of Integer)(ItemModel.Duration, value, "Duration") Then
                    Me.RaisePropertyChanged("Duration")
                End If
                ' Marked modified even for the same number.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Integer)("Duration", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "Duration".
    ''' </summary>
    Public ReadOnly Property Duration_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Duration", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' A zero duration hides in Edit mode unless overridden.
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Comparing with Nothing tests for 0: a duration of 0 is hidden, a
                        ' duration of 30 is shown.
                        Return Duration <> Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "FirstName"

    ''' <summary>
    ''' Name text whose attribute carries MaxLength 30, which this setter does not enforce.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            ' Fixed literal in design mode; the model's text, or Nothing, otherwise.
            Return If(Bootstrapper.IsDesignMode, "(FirstName Value)", If(ItemModel IsNot Nothing, ItemModel.FirstName, Nothing))
        End Get
        Set(value As String)
            ' Nothing is ignored; assign "" to clear the name.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim dt As String = ItemModel.FirstName
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.FirstName, value, "FirstName") Then
                    Me.RaisePropertyChanged("FirstName")
                    ' FirstName_Visible tests for empty text in Edit mode, so it is refreshed when
                    ' the name changes.
                    RaisePropertyChanged("FirstName_Visible")
                End If
                ' Marking runs whether or not the text changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("FirstName", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "FirstName".
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("FirstName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' An empty first name is hidden in Edit mode when the hook is Notspecified.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing counts as "" here, so a missing name hides as well.
                        Return FirstName <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "LastName"

    ''' <summary>
    ''' Same string pattern as FirstName, with the attribute MaxLength set to 30.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            ' Fixed literal in design mode; model text or Nothing otherwise.
            Return If(Bootstrapper.IsDesignMode, "(LastName Value)", If(ItemModel IsNot Nothing, ItemModel.LastName, Nothing))
        End Get
        Set(value As String)
            ' Discards Nothing and requires a model before changing anything.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim dt As String = ItemModel.LastName
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.LastName, value, "LastName") Then
                    Me.RaisePropertyChanged("LastName")
                    ' Refreshed because Edit-mode visibility follows whether the name is empty.
                    RaisePropertyChanged("LastName_Visible")
                End If
                ' The row is flagged modified even when the name is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("LastName", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "LastName".
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LastName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Edit mode hides an empty last name unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Both Nothing and "" give False.
                        Return LastName <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Location"

    ''' <summary>
    ''' Location text whose attribute MaxLength is 250, not checked by the setter.
    ''' </summary>
    <VSEditor("", "Location", MaxLength:=250)>
    Public Property Location As String
        Get
            ' Returns a design-mode literal, the model's text, or Nothing.
            Return If(Bootstrapper.IsDesignMode, "(Location Value)", If(ItemModel IsNot Nothing, ItemModel.Location, Nothing))
        End Get
        Set(value As String)
            ' Nothing assignments are dropped.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim dt As String = ItemModel.Location
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.Location, value, "Location") Then
                    Me.RaisePropertyChanged("Location")
                End If
                ' Flags are raised even for an unchanged location.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("Location", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "Location".
    ''' </summary>
    Public ReadOnly Property Location_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Location", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' An empty location is hidden in Edit mode without an override.
    ''' </summary>
    Public ReadOnly Property Location_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Location")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing and "" both count as empty.
                        Return Location <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "MadeUp"

    ''' <summary>
    ''' Boolean flag whose visibility is independent of its value.
    ''' </summary>
    <VSEditor("", "MadeUp")>
    Public Property MadeUp As Boolean
        Get
            ' False without a model, and False in design mode.
            Return If(Bootstrapper.IsDesignMode, False, If(ItemModel IsNot Nothing, ItemModel.MadeUp, Nothing))
        End Get
        Set(value As Boolean)
            ' Ignored without a model.
            If ItemModel IsNot Nothing Then
                Dim dt As Boolean = ItemModel.MadeUp
                'property changed default code setting the new value
                If ChangePropertyValue(Of Boolean)(ItemModel.MadeUp, value, "MadeUp") Then
                    Me.RaisePropertyChanged("MadeUp")
                End If
                ' Marked modified even when set to its current value.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Boolean)("MadeUp", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "MadeUp".
    ''' </summary>
    Public ReadOnly Property MadeUp_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("MadeUp", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Only the user hook can hide this flag.
    ''' </summary>
    Public ReadOnly Property MadeUp_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MadeUp")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim vm As ViewModeEnum = ViewMode
                    ' Shown in every view mode by default.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Owner"

    ''' <summary>
    ''' Non-nullable GUID with no unset state and no checkbox companion.
    ''' </summary>
    <VSEditor("", "Owner")>
    Public Property Owner As Guid
        Get
            ' Design mode parses a fixed literal; without a model the Guid default is returned.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, ItemModel.Owner, Nothing))
        End Get
        Set(value As Guid)
            ' No model means the assignment is skipped.
            If ItemModel IsNot Nothing Then
                Dim dt As Guid = ItemModel.Owner
                'property changed default code setting the new value
                If ChangePropertyValue(Of Guid)(ItemModel.Owner, value, "Owner") Then
                    Me.RaisePropertyChanged("Owner")
                End If
                ' Flags are set even when the identifier is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Guid)("Owner", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "Owner".
    ''' </summary>
    Public ReadOnly Property Owner_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Owner", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Owner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Owner")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim vm As ViewModeEnum = ViewMode
                    ' The value plays no part in this decision.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "PaymentType"

    ''' <summary>
    ''' Single-character code string by attribute MaxLength, which the setter does not enforce.
    ''' </summary>
    <VSEditor("", "PaymentType", MaxLength:=1)>
    Public Property PaymentType As String
        Get
            ' Design literal, model text or Nothing.
            Return If(Bootstrapper.IsDesignMode, "(PaymentType Value)", If(ItemModel IsNot Nothing, ItemModel.PaymentType, Nothing))
        End Get
        Set(value As String)
            ' Nothing is ignored, so clearing requires "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim dt As String = ItemModel.PaymentType
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.PaymentType, value, "PaymentType") Then
                    Me.RaisePropertyChanged("PaymentType")
                End If
                ' Marked modified regardless of change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("PaymentType", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "PaymentType".
    ''' </summary>
    Public ReadOnly Property PaymentType_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("PaymentType", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' An empty payment type hides in Edit mode unless overridden.
    ''' </summary>
    Public ReadOnly Property PaymentType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing and "" both yield False.
                        Return PaymentType <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "PupilOffset"

    ''' <summary>
    ''' Integer offset. An offset of 0 is indistinguishable from unset for visibility.
    ''' </summary>
    <VSEditor("", "PupilOffset")>
    Public Property PupilOffset As Integer
        Get
            ' Reads as 1 in design mode and 0 without a model.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, ItemModel.PupilOffset, Nothing))
        End Get
        Set(value As Integer)
            ' The assignment is skipped without a model.
            If ItemModel IsNot Nothing Then
                Dim dt As Integer = ItemModel.PupilOffset
                'property changed default code setting the new value
                If ChangePropertyValue(Of Integer)(ItemModel.PupilOffset, value, "PupilOffset") Then
                    Me.RaisePropertyChanged("PupilOffset")
                End If
                ' Flags are set even for the same offset.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Integer)("PupilOffset", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "PupilOffset".
    ''' </summary>
    Public ReadOnly Property PupilOffset_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("PupilOffset", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' A zero offset is hidden in Edit mode when no override applies.
    ''' </summary>
    Public ReadOnly Property PupilOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilOffset")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing as an Integer is 0, so an offset of 0 hides and an offset of 2
                        ' shows. A negative offset also counts as non-zero and shows.
                        Return PupilOffset <> Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "RegisterKey"

    ''' <summary>
    ''' Nullable GUID following the AcademicYear pattern.
    ''' </summary>
    <VSEditor("", "RegisterKey")>
    Public Property RegisterKey As System.Nullable(Of Guid)
        Get
            ' No value when there is no model; a fixed literal in design mode.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, If(ItemModel.RegisterKey.HasValue, ItemModel.RegisterKey, Nothing), Nothing))
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Ignored when no model exists.
            If ItemModel IsNot Nothing Then
                Dim dt As System.Nullable(Of Guid) = ItemModel.RegisterKey
                'property changed default code setting the new value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.RegisterKey, value, "RegisterKey") Then
                    Me.RaisePropertyChanged("RegisterKey")
                    ' Re-evaluated with the value because Edit-mode visibility tests HasValue.
                    RaisePropertyChanged("RegisterKey_Visible")
                End If
                ' Marked modified even for the same key.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of System.Nullable(Of Guid))("RegisterKey", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "RegisterKey".
    ''' </summary>
    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("RegisterKey", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' True exactly when RegisterKey has a value.
    ''' </summary>
    Public Property RegisterKey_IsChecked As Boolean
        Get
            Return RegisterKey IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = RegisterKey IsNot Nothing
            If value = False Then
                ' Unchecking stores no value through the setter.
                RegisterKey = Nothing
            Else
                'set default value here for all types
                RegisterKey = New System.Nullable(Of Guid)
            End If
            ' Both notifications always fire from this setter.
            RaisePropertyChanged("RegisterKey_IsChecked")
            RaisePropertyChanged("RegisterKey_Visible")
            'standard property changed management code
            PropertyModified(Of Boolean)("RegisterKey_IsChecked", PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' An unset register key is hidden in Edit mode unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        Return RegisterKey IsNot Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Reminder"

    ''' <summary>
    ''' Boolean flag with value-independent visibility.
    ''' </summary>
    <VSEditor("", "Reminder")>
    Public Property Reminder As Boolean
        Get
            ' False in design mode and without a model.
            Return If(Bootstrapper.IsDesignMode, False, If(ItemModel IsNot Nothing, ItemModel.Reminder, Nothing))
        End Get
        Set(value As Boolean)
            ' Setting does nothing without a model.
            If ItemModel IsNot Nothing Then
                Dim dt As Boolean = ItemModel.Reminder
                'property changed default code setting the new value
                If ChangePropertyValue(Of Boolean)(ItemModel.Reminder, value, "Reminder") Then
                    Me.RaisePropertyChanged("Reminder")
                End If
                ' Modified flags are raised even for an unchanged flag.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Boolean)("Reminder", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "Reminder".
    ''' </summary>
    Public ReadOnly Property Reminder_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Reminder", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden only when the user hook says Hide.
    ''' </summary>
    Public ReadOnly Property Reminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Reminder")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim vm As ViewModeEnum = ViewMode
                    ' Shown in every view mode by default.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "ReminderMinutesBeforeStart"

    ''' <summary>
    ''' Integer minute count, where zero is treated as unset by the visibility rule.
    ''' </summary>
    <VSEditor("", "ReminderMinutesBeforeStart")>
    Public Property ReminderMinutesBeforeStart As Integer
        Get
            ' Reads as 1 in design mode and 0 without a model.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, ItemModel.ReminderMinutesBeforeStart, Nothing))
        End Get
        Set(value As Integer)
            ' No model means no update.
            If ItemModel IsNot Nothing Then
                Dim dt As Integer = ItemModel.ReminderMinutesBeforeStart
                'property changed default code setting the new value
                If ChangePropertyValue(Of Integer)(ItemModel.ReminderMinutesBeforeStart, value, "ReminderMinutesBeforeStart") Then
                    Me.RaisePropertyChanged("ReminderMinutesBeforeStart")
                End If
                ' Flagged modified even when the minutes are unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Integer)("ReminderMinutesBeforeStart", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "ReminderMinutesBeforeStart".
    ''' </summary>
    Public ReadOnly Property ReminderMinutesBeforeStart_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ReminderMinutesBeforeStart", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode a value of 0 minutes is hidden unless overridden.
    ''' </summary>
    Public ReadOnly Property ReminderMinutesBeforeStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReminderMinutesBeforeStart")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' For example, 0 gives False (hidden) and 15 gives True (shown) while
                        ' editing.
                        Return ReminderMinutesBeforeStart <> Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "SessionNo"

    ''' <summary>
    ''' Integer session number, where zero doubles as unset for visibility.
    ''' </summary>
    <VSEditor("", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            ' Reads as 1 in design mode and 0 without a model.
            Return If(Bootstrapper.IsDesignMode, 1, If(ItemModel IsNot Nothing, ItemModel.SessionNo, Nothing))
        End Get
        Set(value As Integer)
            ' Skipped without a model.
            If ItemModel IsNot Nothing Then
                Dim dt As Integer = ItemModel.SessionNo
                'property changed default code setting the new value
                If ChangePropertyValue(Of Integer)(ItemModel.SessionNo, value, "SessionNo") Then
                    Me.RaisePropertyChanged("SessionNo")
                End If
                ' Marked modified regardless of change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Integer)("SessionNo", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "SessionNo".
    ''' </summary>
    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("SessionNo", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Session 0 is hidden in Edit mode when the hook is Notspecified.
    ''' </summary>
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing here means 0 for the Integer comparison.
                        Return SessionNo <> Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "StartDateTime"

    ''' <summary>
    ''' Date text for StartDateTime: a user formatter first, otherwise a short day-month-year form,
    ''' and an empty string when no date is set.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim s As String = ""
            ' When the hook supplies text, it is used even if StartDateTime has no value.
            If UserGetFormattedValue("StartDateTime", s) = False Then
                ' An unset date leaves s as "", so the bound text is blank rather than a formatted
                ' default date.
                If StartDateTime.HasValue Then
                    ' Uses CurrentUICulture, so the abbreviated month name follows the UI
                    ' language. The pattern gives a two-digit day, a short month name and a
                    ' two-digit year, with the time discarded.
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                End If
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Nullable date. Its checkbox companion sets today's date rather than leaving the field empty.
    ''' </summary>
    <VSEditor("", "StartDateTime")>
    Public Property StartDateTime As System.Nullable(Of Date)
        Get
            ' Design mode converts a fixed literal through CType. Otherwise the model's nullable
            ' date is passed through, or no value when there is no model.
            Return If(Bootstrapper.IsDesignMode, CType("01-Jan-2000", Date), If(ItemModel IsNot Nothing, If(ItemModel.StartDateTime.HasValue, ItemModel.StartDateTime, Nothing), Nothing))
        End Get
        Set(value As System.Nullable(Of Date))
            ' Without a model nothing is changed.
            If ItemModel IsNot Nothing Then
                ' Old date captured for PropertyModified.
                Dim dt As System.Nullable(Of Date) = ItemModel.StartDateTime
                'property changed default code setting the new value
                If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.StartDateTime, value, "StartDateTime") Then
                    Me.RaisePropertyChanged("StartDateTime")
                    ' The formatted text is derived from the date, so it is re-raised with it.
                    Me.RaisePropertyChanged("StartDateTime_Formatted")
                    ' Visibility in Edit mode depends on HasValue, so it is refreshed too.
                    RaisePropertyChanged("StartDateTime_Visible")
                End If
                ' Marked modified even when the same date is assigned.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of System.Nullable(Of Date))("StartDateTime", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "StartDateTime".
    ''' </summary>
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("StartDateTime", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' True when a start date is present.
    ''' </summary>
    Public Property StartDateTime_IsChecked As Boolean
        Get
            Return StartDateTime IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The prior state is recorded for PropertyModified under "StartDateTime_IsChecked".
            Dim PreviousValue As Boolean = StartDateTime IsNot Nothing
            If value = False Then
                ' Unchecking clears the date through the setter, which blanks the formatted text
                ' and hides the field in Edit mode.
                StartDateTime = Nothing
            Else
                'set default value here for all types
                StartDateTime = New System.Nullable(Of Date)(Date.Now.Date)
            End If
            ' Raised every time, whether or not the checked state changed.
            RaisePropertyChanged("StartDateTime_IsChecked")
            RaisePropertyChanged("StartDateTime_Visible")
            'standard property changed management code
            PropertyModified(Of Boolean)("StartDateTime_IsChecked", PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' An unset start date hides in Edit mode unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' HasValue decides the result here; the date itself is not examined.
                        Return StartDateTime IsNot Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Subject"

    ''' <summary>
    ''' Subject text whose attribute MaxLength is 250, not enforced in this setter.
    ''' </summary>
    <VSEditor("", "Subject", MaxLength:=250)>
    Public Property Subject As String
        Get
            ' Design literal, model text or Nothing.
            Return If(Bootstrapper.IsDesignMode, "(Subject Value)", If(ItemModel IsNot Nothing, ItemModel.Subject, Nothing))
        End Get
        Set(value As String)
            ' Nothing is discarded; "" clears the subject.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim dt As String = ItemModel.Subject
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.Subject, value, "Subject") Then
                    Me.RaisePropertyChanged("Subject")
                End If
                ' Marked modified even when the text is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("Subject", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "Subject".
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Subject", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' An empty subject is hidden in Edit mode unless overridden.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing and "" both count as empty.
                        Return Subject <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "SubLocation"

    ''' <summary>
    ''' Sub-location text whose attribute MaxLength is 100, not checked by the setter.
    ''' </summary>
    <VSEditor("", "SubLocation", MaxLength:=100)>
    Public Property SubLocation As String
        Get
            ' Design literal, model text or Nothing.
            Return If(Bootstrapper.IsDesignMode, "(SubLocation Value)", If(ItemModel IsNot Nothing, ItemModel.SubLocation, Nothing))
        End Get
        Set(value As String)
            ' Requires a model and a non-Nothing value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim dt As String = ItemModel.SubLocation
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.SubLocation, value, "SubLocation") Then
                    Me.RaisePropertyChanged("SubLocation")
                End If
                ' The modified flags are set even for the same text.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("SubLocation", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "SubLocation".
    ''' </summary>
    Public ReadOnly Property SubLocation_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("SubLocation", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' An empty sub-location hides in Edit mode without an override.
    ''' </summary>
    Public ReadOnly Property SubLocation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubLocation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' A Nothing value also gives False here.
                        Return SubLocation <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "TaskResult"

    ''' <summary>
    ''' Nullable GUID following the AcademicYear pattern.
    ''' </summary>
    <VSEditor("", "TaskResult")>
    Public Property TaskResult As System.Nullable(Of Guid)
        Get
            ' Returns no value without a model, and a fixed literal in design mode.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, If(ItemModel.TaskResult.HasValue, ItemModel.TaskResult, Nothing), Nothing))
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Ignored when there is no model.
            If ItemModel IsNot Nothing Then
                Dim dt As System.Nullable(Of Guid) = ItemModel.TaskResult
                'property changed default code setting the new value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.TaskResult, value, "TaskResult") Then
                    Me.RaisePropertyChanged("TaskResult")
                    ' Refreshed with the value because Edit-mode visibility follows HasValue.
                    RaisePropertyChanged("TaskResult_Visible")
                End If
                ' Flags are raised even for an unchanged result key.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of System.Nullable(Of Guid))("TaskResult", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "TaskResult".
    ''' </summary>
    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TaskResult", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' True exactly when TaskResult has a value.
    ''' </summary>
    Public Property TaskResult_IsChecked As Boolean
        Get
            Return TaskResult IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = TaskResult IsNot Nothing
            If value = False Then
                ' Unchecking clears the value through the setter and its modified propagation.
                TaskResult = Nothing
            Else
                'set default value here for all types
                TaskResult = New System.Nullable(Of Guid)
            End If
            ' Both notifications are raised unconditionally.
            RaisePropertyChanged("TaskResult_IsChecked")
            RaisePropertyChanged("TaskResult_Visible")
            'standard property changed management code
            PropertyModified(Of Boolean)("TaskResult_IsChecked", PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' An unset task result is hidden in Edit mode unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        Return TaskResult IsNot Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "TeachingGroup"

    ''' <summary>
    ''' Group text whose attribute MaxLength is 20, not enforced here.
    ''' </summary>
    <VSEditor("", "TeachingGroup", MaxLength:=20)>
    Public Property TeachingGroup As String
        Get
            ' Design literal, model text or Nothing.
            Return If(Bootstrapper.IsDesignMode, "(TeachingGroup Value)", If(ItemModel IsNot Nothing, ItemModel.TeachingGroup, Nothing))
        End Get
        Set(value As String)
            ' Nothing is ignored, so the group can only be cleared with "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim dt As String = ItemModel.TeachingGroup
                'property changed default code setting the new value
                If ChangePropertyValue(Of String)(ItemModel.TeachingGroup, value, "TeachingGroup") Then
                    Me.RaisePropertyChanged("TeachingGroup")
                End If
                ' Flagged modified even for the same text.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of String)("TeachingGroup", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "TeachingGroup".
    ''' </summary>
    Public ReadOnly Property TeachingGroup_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TeachingGroup", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' An empty teaching group hides in Edit mode when no override applies.
    ''' </summary>
    Public ReadOnly Property TeachingGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing and "" both yield False.
                        Return TeachingGroup <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "VenueRoom"

    ''' <summary>
    ''' Nullable GUID following the AcademicYear pattern, with its own checkbox companion.
    ''' </summary>
    <VSEditor("", "VenueRoom")>
    Public Property VenueRoom As System.Nullable(Of Guid)
        Get
            ' Fixed literal in design mode; the model's nullable value, or no value, otherwise.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, If(ItemModel.VenueRoom.HasValue, ItemModel.VenueRoom, Nothing), Nothing))
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Without a model the setter has no effect.
            If ItemModel IsNot Nothing Then
                Dim dt As System.Nullable(Of Guid) = ItemModel.VenueRoom
                'property changed default code setting the new value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.VenueRoom, value, "VenueRoom") Then
                    Me.RaisePropertyChanged("VenueRoom")
                    ' Visibility is refreshed because it depends on HasValue in Edit mode.
                    RaisePropertyChanged("VenueRoom_Visible")
                End If
                ' Marked modified even when the room key is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of System.Nullable(Of Guid))("VenueRoom", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "VenueRoom".
    ''' </summary>
    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("VenueRoom", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' True when a venue room value is present.
    ''' </summary>
    Public Property VenueRoom_IsChecked As Boolean
        Get
            Return VenueRoom IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = VenueRoom IsNot Nothing
            If value = False Then
                ' Unchecking stores no value through the setter.
                VenueRoom = Nothing
            Else
                'set default value here for all types
                VenueRoom = New System.Nullable(Of Guid)
            End If
            ' Always raised, keeping the checkbox and visibility bindings in step.
            RaisePropertyChanged("VenueRoom_IsChecked")
            RaisePropertyChanged("VenueRoom_Visible")
            'standard property changed management code
            PropertyModified(Of Boolean)("VenueRoom_IsChecked", PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' An unset venue room is hidden in Edit mode unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueRoom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        Return VenueRoom IsNot Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Virtual"

    ''' <summary>
    ''' Boolean flag, the last field in the class, with value-independent visibility.
    ''' </summary>
    <VSEditor("", "Virtual")>
    Public Property Virtual As Boolean
        Get
            ' False in design mode and when no model is attached.
            Return If(Bootstrapper.IsDesignMode, False, If(ItemModel IsNot Nothing, ItemModel.Virtual, Nothing))
        End Get
        Set(value As Boolean)
            ' Ignored without a model.
            If ItemModel IsNot Nothing Then
                Dim dt As Boolean = ItemModel.Virtual
                'property changed default code setting the new value
                If ChangePropertyValue(Of Boolean)(ItemModel.Virtual, value, "Virtual") Then
                    Me.RaisePropertyChanged("Virtual")
                End If
                ' Marked modified even when the flag is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'standard property changed management code
                PropertyModified(Of Boolean)("Virtual", dt, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from the user hook, else the language entry "Virtual".
    ''' </summary>
    Public ReadOnly Property Virtual_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Virtual", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Only the user hook can hide this flag; Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property Virtual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Virtual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim vm As ViewModeEnum = ViewMode
                    ' The current view mode does not affect the result.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class

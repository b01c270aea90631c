' Wraps one row of an SLARequestChange_SelectBySchool list as a bindable view model. Each data
' property reads and writes a field of the ItemModel stored in ItemModelBase. Companion properties
' supply the UI text and state for each field: _Label, _Visible and _ToolTip for all, and
' _IsChecked or _Formatted for some. Every data setter runs the same path: ChangePropertyValue
' updates the field, notifications fire only when it reports a change, then the model, this item
' and (when attached) the parent collection are flagged modified, and PropertyModified gets the
' old value. Labels, tooltips, visibility and formatting ask user-level hooks first and use
' built-in defaults only when those hooks give nothing.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.CoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class SLARequestChange_SelectBySchoolViewModel
    Inherits ListItemBaseViewModel

#Region "Constructors"
    ''' <summary>
    ''' Runs in this order: wire up the parent, set ItemTypeDsc, then call InitialiseViewModel and
    ''' DefineMenuToolBar. The model is not assigned here; the caller sets ItemModel afterwards,
    ''' which is why every getter and setter below guards against ItemModel being Nothing.
    ''' </summary>
    Sub New(ParentCollection As SLARequestChange_SelectBySchoolViewModelCollection, Attach As Boolean)
        ' In design mode the collection wiring is skipped entirely, so ParentCollection stays
        ' Nothing and the parent-lookup properties at the end return Nothing.
        If Bootstrapper.IsDesignMode = False Then
            'Attach to collection and initialse       
            ParentListCollection = ParentCollection
            ' Attached decides later whether each setter also flags the parent collection as
            ' modified; a detached item still knows its parent but changes only itself.
            Attached = Attach
            If Attach = True Then
                ' Only attached items are listed in the parent's VmList. The item adds itself
                ' before any model is assigned, so consumers of VmList can briefly see it with
                ' ItemModel still Nothing.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Assigned in every mode, including design mode, and before InitialiseViewModel and
        ' DefineMenuToolBar run, so both calls start with it already set.
        ItemTypeDsc = "SLARequestChange_SelectBySchools"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Builds a throwaway instance for XAML designers: a new empty parent collection, an item
    ''' created with Attach True, and an empty model placed in ItemModelBase. Under design mode the
    ''' constructor skips attaching, and the data getters return fixed placeholders instead of model
    ''' values.
    ''' </summary>
    Public Shared ReadOnly Property SLARequestChange_SelectBySchoolViewModel_DesignMode As SLARequestChange_SelectBySchoolViewModel
        Get
            Dim vmParent As New SLARequestChange_SelectBySchoolViewModelCollection
            Dim vm As New SLARequestChange_SelectBySchoolViewModel(vmParent, True)
            Dim pSLARequestChange_SelectBySchoolModel As New SLARequestChange_SelectBySchoolModel
            vm.ItemModelBase = pSLARequestChange_SelectBySchoolModel
            Return vm
        End Get
    End Property

#End Region
#Region "Properties"
    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing for items built in design mode
    ''' because the constructor skips the assignment there.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As SLARequestChange_SelectBySchoolViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Typed wrapper over ItemModelBase that every field property below goes through. The getter
    ''' converts the stored base model to SLARequestChange_SelectBySchoolModel; the setter replaces
    ''' the model without raising any notifications.
    ''' </summary>
    Public Overloads Property ItemModel As SLARequestChange_SelectBySchoolModel
        Get
            Return ItemModelBase
        End Get
        Set(value As SLARequestChange_SelectBySchoolModel)
            ItemModelBase = value
        End Set
    End Property

    'Controls
    <VSEditor("tblSLARequestChange", "Activity")>
    Property Activity As Guid?
        Get
            ' The designer gets a fixed parsed placeholder instead of model data, so layouts
            ' render without a loaded row.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model loaded the field reads as empty, so Activity_IsChecked reports False
            ' and Entry-mode visibility hides it.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Activity IsNot Nothing Then Return ItemModel.Activity
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Assignments made before a model exists are dropped silently: no notification, no
            ' modified flags and no PropertyModified call.
            If ItemModel Is Nothing Then Exit Property
            ' The previous value is captured before ChangePropertyValue touches the field, so
            ' PropertyModified can be told what it changed from.
            Dim OldValue = ItemModel.Activity
            ' ChangePropertyValue receives the model field and the new value and returns True only
            ' when a change happened. Notifications are raised only then, but the modified flags
            ' and PropertyModified below run on every assignment, even when the same value is
            ' written again.
            If ChangePropertyValue(ItemModel.Activity, value, "Activity") = True Then
                RaisePropertyChanged("Activity")
                ' Activity_Visible depends on whether Activity has a value in Entry mode, so its
                ' bindings are refreshed along with the value.
                RaisePropertyChanged("Activity_Visible")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ' Only an attached item propagates the modified state upward; a detached item
                ' marks only itself and its model.
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Activity", OldValue)

        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first chance and fills Result when it returns True. Otherwise
    ''' XperiosLanguage.GetLanguageString is queried with the field key and the English text
    ''' "Activity".
    ''' </summary>
    ReadOnly Property Activity_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Activity", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return Result
        End Get
    End Property
     ''' <summary>
     ''' The checkbox state mirrors whether Activity currently holds a GUID; no model or no value
     ''' both read as unchecked.
     ''' </summary>
     Property Activity_IsChecked As Boolean
        Get
            Return Activity IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state before the change is captured so PropertyModified can report the
            ' old Boolean.
            Dim OldValue = Activity IsNot Nothing
            If value = False Then
                Activity = Nothing
            Else
                Activity = Nothing
            End If
            ' These notifications are raised on every set, unlike the ones inside the Activity
            ' setter, so a bound CheckBox refreshes even when the value did not change.
            RaisePropertyChanged("Activity_IsChecked")
            RaisePropertyChanged("Activity_Visible")
            'Raise modifed event for IsChecked property, so CheckBox triggers the ToggleSwitch
            PropertyModified("Activity_IsChecked", OldValue)
        End Set
    End Property
    
    ''' <summary>
    ''' UserCodeCheckVisibility decides first. NotVisible and Visible are final. Explicit defers to
    ''' ViewMode: Entry mode hides the field while Activity is empty, and every other mode shows it.
    ''' Any other result falls through to False. Example: Explicit, Entry mode, no model loaded
    ''' gives Activity Nothing, so the result is False.
    ''' </summary>
    ReadOnly Property Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            If Activity Is Nothing = True Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip wins. VB string equality treats Nothing as equal to "", so both a
    ''' blank and a Nothing result fall back to the fixed "Enter Activity" text.
    ''' </summary>
    ReadOnly Property Activity_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("Activity")
            If Result = "" Then Result = "Enter Activity"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Unlike Activity, which maps to tblSLARequestChange, this field is tied to tblActivity. Its
    ''' MaxLength of 100 is declared only on the attribute; this setter does not check length.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Property ActivityDsc As String
        Get
            ' Design mode shows a bracketed placeholder string so the designer can tell which
            ' field a control is bound to.
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityDsc
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored before anything else, so this setter never clears
            ' the description to Nothing; only an actual string, even an empty one, is written.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ActivityDsc
            If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") = True Then
                RaisePropertyChanged("ActivityDsc")
                ' ActivityDsc_Visible reads this value in Entry mode, so its binding is refreshed
                ' whenever the description changes.
                RaisePropertyChanged("ActivityDsc_Visible")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityDsc", OldValue)

        End Set
    End Property
    ReadOnly Property ActivityDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityDsc", Result) = False Then
                ' The fallback English text is "Activity", the same as the Activity label, so the
                ' two controls look alike unless UserGetLabelDsc supplies a distinct label.
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return Result
        End Get
    End Property
    
    ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' VB string comparison makes this True for both Nothing and "", so
                            ' Entry mode hides the field when no model is loaded as well as when
                            ' the description is blank.
                            If ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("ActivityDsc")
            ' Same fallback as the other tooltips: an empty or Nothing user tooltip becomes "Enter
            ' ActivityDsc".
            If Result = "" Then Result = "Enter ActivityDsc"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Nullable GUID on tblSLARequestChange, handled exactly like Activity: no model or no value
    ''' both read as Nothing.
    ''' </summary>
    <VSEditor("tblSLARequestChange", "ActivityPlan")>
    Property ActivityPlan As Guid?
        Get
            ' Placeholder shown only to the designer; at run time the value always comes from
            ' ItemModel.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ActivityPlan IsNot Nothing Then Return ItemModel.ActivityPlan
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Without a model the assignment is discarded, and no flags are set.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ActivityPlan
            If ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") = True Then
                RaisePropertyChanged("ActivityPlan")
                ' Entry-mode visibility depends on whether a plan is set, so ActivityPlan_Visible
                ' is refreshed with the value.
                RaisePropertyChanged("ActivityPlan_Visible")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ' Parent collection is flagged only when this item was attached at construction.
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityPlan", OldValue)

        End Set
    End Property
    ReadOnly Property ActivityPlan_Label As String
        Get
            Dim Result As String = ""
            ' "Activity Plan" is the built-in English label used when no user label is defined.
            If UserGetLabelDsc("ActivityPlan", Result) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return Result
        End Get
    End Property
     Property ActivityPlan_IsChecked As Boolean
        Get
            ' Checked means a plan GUID is present; an unloaded model also reads as unchecked.
            Return ActivityPlan IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Old checked state captured for PropertyModified before the value is touched.
            Dim OldValue = ActivityPlan IsNot Nothing
            If value = False Then
                ActivityPlan = Nothing
            Else
                ActivityPlan = Nothing
            End If
            ' Raised unconditionally so the CheckBox and the field's visibility stay in step with
            ' the value just written.
            RaisePropertyChanged("ActivityPlan_IsChecked")
            RaisePropertyChanged("ActivityPlan_Visible")
            'Raise modifed event for IsChecked property, so CheckBox triggers the ToggleSwitch
            PropertyModified("ActivityPlan_IsChecked", OldValue)
        End Set
    End Property
    
    ''' <summary>
    ''' Same decision table as Activity_Visible, keyed on "ActivityPlan": under Explicit and Entry
    ''' mode an empty plan hides the control, and all other view modes show it.
    ''' </summary>
    ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            If ActivityPlan Is Nothing = True Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("ActivityPlan")
            ' Falls back to "Enter ActivityPlan" when no user tooltip is defined.
            If Result = "" Then Result = "Enter ActivityPlan"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Description drawn from tblActivityPlan, with the 100-character limit declared on the
    ''' attribute rather than enforced here.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Property ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityPlanDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityPlanDsc
        End Get
        Set(value As String)
            ' Nothing is rejected up front, so the only way to blank the description is to assign
            ' an empty string.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ActivityPlanDsc
            If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") = True Then
                RaisePropertyChanged("ActivityPlanDsc")
                ' Visibility in Entry mode follows this text, so it is refreshed alongside it.
                RaisePropertyChanged("ActivityPlanDsc_Visible")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActivityPlanDsc", OldValue)

        End Set
    End Property
    ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", Result) = False Then
                ' The fallback English text matches the ActivityPlan label, "Activity Plan".
                Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return Result
        End Get
    End Property
    
    ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' True for Nothing or "", so a missing model and a blank description
                            ' both hide the field in Entry mode.
                            If ActivityPlanDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("ActivityPlanDsc")
            If Result = "" Then Result = "Enter ActivityPlanDsc"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Non-nullable GUID key, so it has no _IsChecked companion and no empty state the UI can show.
    ''' </summary>
    <VSEditor("tblSLARequestChange", "ContactID")>
    Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing converts to the Guid default here, so "no model loaded" and a default ID
            ' cannot be told apart by callers.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactID
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ContactID
            If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") = True Then
                ' Only ContactID itself is notified; its visibility never depends on the value, so
                ' nothing else needs refreshing.
                RaisePropertyChanged("ContactID")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' As with the other fields, PropertyModified runs even when ChangePropertyValue found
            ' nothing to change.
            PropertyModified("ContactID", OldValue)

        End Set
    End Property
    ReadOnly Property ContactID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ContactID", Result) = False Then
                ' Default English label "Contact ID" is used when UserGetLabelDsc returns False.
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Both ViewMode branches return True, so under Explicit the ID is always shown. Only
    ''' NotVisible, or a result outside the three handled values, hides it.
    ''' </summary>
    ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property ContactID_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("ContactID")
            If Result = "" Then Result = "Enter ContactID"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Comes from tblContact with a declared maximum of 30 characters; the setter itself does not
    ''' truncate or validate length.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get
        Set(value As String)
            ' Nothing is ignored, so the name can be emptied only by assigning "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") = True Then
                RaisePropertyChanged("FirstName")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The old name is handed to PropertyModified after all the modified flags have been
            ' set.
            PropertyModified("FirstName", OldValue)

        End Set
    End Property
    ReadOnly Property FirstName_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("FirstName", Result) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Result
        End Get
    End Property
    
    ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' Nothing or "" both count as empty here, so Entry mode hides a blank
                            ' name and any name on an unloaded item.
                            If FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property FirstName_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("FirstName")
            If Result = "" Then Result = "Enter FirstName"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Second tblContact field, also limited to 30 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Property LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LastName
        End Get
        Set(value As String)
            ' Same Nothing guard as FirstName: a Nothing assignment leaves the stored surname
            ' unchanged.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, value, "LastName") = True Then
                RaisePropertyChanged("LastName")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("LastName", OldValue)

        End Set
    End Property
    ReadOnly Property LastName_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LastName", Result) = False Then
                ' "Last Name" is the fallback English label.
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Result
        End Get
    End Property
    
    ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' Blank or Nothing surnames are hidden in Entry mode when visibility
                            ' is Explicit; other view modes always show the field.
                            If LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property LastName_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("LastName")
            If Result = "" Then Result = "Enter LastName"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Free-text field with the largest declared limit in this class, 4000 characters, stored on
    ''' tblSLARequestChange.
    ''' </summary>
    <VSEditor("tblSLARequestChange", "Notes", MaxLength:=4000)>
    Property Notes As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Notes
        End Get
        Set(value As String)
            ' Notes cannot be set to Nothing through this property; clearing them means assigning
            ' "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.Notes
            If ChangePropertyValue(ItemModel.Notes, value, "Notes") = True Then
                RaisePropertyChanged("Notes")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Notes", OldValue)

        End Set
    End Property
    ReadOnly Property Notes_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Notes", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return Result
        End Get
    End Property
    
    ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' Entry mode hides empty notes under Explicit visibility, using the
                            ' same Nothing-equals-"" string rule.
                            If Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property Notes_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("Notes")
            If Result = "" Then Result = "Enter Notes"
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue supplies the text when it returns True. Otherwise a present date is
    ''' formatted as two-digit day, abbreviated month name and two-digit year in the current UI
    ''' culture, and a missing date returns the empty Result.
    ''' </summary>
    ReadOnly Property RequestDate_Formatted As String
        Get
            'This function will return the property formatted according to the properties format masks
            Dim Result As String = ""
            If Me.UserGetFormattedValue("RequestDate", Result) = False Then
                If RequestDate IsNot Nothing = True Then
                    ' A Date? that has a value boxes to its underlying Date, so the dd-MMM-yy
                    ' pattern applies to the date itself.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDate)
                End If
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblSLARequestChange", "RequestDate")>
    Property RequestDate As Date?
        Get
            ' CDate parses the placeholder text using the current culture; it is seen only in
            ' design mode.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.RequestDate IsNot Nothing Then Return ItemModel.RequestDate
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.RequestDate
            ' On a real change, the raw value, its formatted text and its visibility are all
            ' refreshed, because all three are derived from RequestDate.
            If ChangePropertyValue(ItemModel.RequestDate, value, "RequestDate") = True Then
                RaisePropertyChanged("RequestDate")
                RaisePropertyChanged("RequestDate_Formatted")
                RaisePropertyChanged("RequestDate_Visible")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Reported to PropertyModified with the old nullable value, which may be Nothing.
            PropertyModified("RequestDate", OldValue)

        End Set
    End Property
    ReadOnly Property RequestDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("RequestDate", Result) = False Then
                Return XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
            End If
            Return Result
        End Get
    End Property
     ''' <summary>
     ''' Checked means a request date is present.
     ''' </summary>
     Property RequestDate_IsChecked As Boolean
        Get
            Return RequestDate IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Captured before the date is cleared or filled so the old checked state can be
            ' reported.
            Dim OldValue = RequestDate IsNot Nothing
            If value = False Then
                RequestDate = Nothing
            Else
                ' Checking always writes today's local date with the time part zeroed, replacing
                ' any date that was already set. Unchecking clears the date.
                RequestDate = Date.Now.Date
            End If
            RaisePropertyChanged("RequestDate_IsChecked")
            ' Raised on every toggle, even when the RequestDate setter found no change to notify.
            RaisePropertyChanged("RequestDate_Visible")
            'Raise modifed event for IsChecked property, so CheckBox triggers the ToggleSwitch
            PropertyModified("RequestDate_IsChecked", OldValue)
        End Set
    End Property
    
    ReadOnly Property RequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDate")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' Under Explicit visibility, a date that is not set hides the field in
                            ' Entry mode.
                            If RequestDate Is Nothing = True Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property RequestDate_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("RequestDate")
            If Result = "" Then Result = "Enter RequestDate"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Stored as a Byte, so only 0 to 255 fit. Wider numeric values must be converted before
    ''' assignment, and VB conversion throws on overflow.
    ''' </summary>
    <VSEditor("tblSLARequestChange", "RequiredDayNo")>
    Property RequiredDayNo As Byte
        Get
            ' Design mode shows 1 as a sample day number.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Nothing becomes 0 for a Byte, so an unloaded item reads as day 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RequiredDayNo
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.RequiredDayNo
            If ChangePropertyValue(ItemModel.RequiredDayNo, value, "RequiredDayNo") = True Then
                ' No visibility refresh is needed because RequiredDayNo_Visible does not look at
                ' the value.
                RaisePropertyChanged("RequiredDayNo")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RequiredDayNo", OldValue)

        End Set
    End Property
    ReadOnly Property RequiredDayNo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("RequiredDayNo", Result) = False Then
                Return XperiosLanguage.GetLanguageString("RequiredDayNo", "Required Day No")
            End If
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Both ViewMode branches return True, so the day number is always shown under Explicit; only
    ''' NotVisible or an unhandled result hides it.
    ''' </summary>
    ReadOnly Property RequiredDayNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiredDayNo")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property RequiredDayNo_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("RequiredDayNo")
            If Result = "" Then Result = "Enter RequiredDayNo"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Integer field on tblSLARequestChange. Zero is treated as "no duration" by the visibility
    ''' rule below.
    ''' </summary>
    <VSEditor("tblSLARequestChange", "RequiredDuration")>
    Property RequiredDuration As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Without a model this reads as 0, which the Entry-mode visibility rule treats the
            ' same as an unset duration.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RequiredDuration
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.RequiredDuration
            If ChangePropertyValue(ItemModel.RequiredDuration, value, "RequiredDuration") = True Then
                RaisePropertyChanged("RequiredDuration")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RequiredDuration", OldValue)

        End Set
    End Property
    ReadOnly Property RequiredDuration_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("RequiredDuration", Result) = False Then
                Return XperiosLanguage.GetLanguageString("RequiredDuration", "Required Duration")
            End If
            Return Result
        End Get
    End Property
    
    ReadOnly Property RequiredDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiredDuration")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' Parsed as (RequiredDuration = 0) = True, so Entry mode hides the
                            ' field when the duration is 0. Example: no model gives 0, so the
                            ' result is False; a duration of 30 gives True.
                            If RequiredDuration = 0 = True Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property RequiredDuration_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("RequiredDuration")
            If Result = "" Then Result = "Enter RequiredDuration"
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Uses the same user-format-first rule and day-month-year pattern as RequestDate_Formatted,
    ''' returning the empty Result when no value is set.
    ''' </summary>
    ReadOnly Property RequiredTime_Formatted As String
        Get
            'This function will return the property formatted according to the properties format masks
            Dim Result As String = ""
            If Me.UserGetFormattedValue("RequiredTime", Result) = False Then
                If RequiredTime IsNot Nothing = True Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequiredTime)
                End If
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblSLARequestChange", "RequiredTime")>
    Property RequiredTime As Date?
        Get
            ' Fixed culture-parsed placeholder shown only in design mode.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.RequiredTime IsNot Nothing Then Return ItemModel.RequiredTime
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.RequiredTime
            ' The formatted text and the visibility both follow this value, so they are notified
            ' together with it on a real change.
            If ChangePropertyValue(ItemModel.RequiredTime, value, "RequiredTime") = True Then
                RaisePropertyChanged("RequiredTime")
                RaisePropertyChanged("RequiredTime_Formatted")
                RaisePropertyChanged("RequiredTime_Visible")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RequiredTime", OldValue)

        End Set
    End Property
    ReadOnly Property RequiredTime_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("RequiredTime", Result) = False Then
                Return XperiosLanguage.GetLanguageString("RequiredTime", "Required Time")
            End If
            Return Result
        End Get
    End Property
     ''' <summary>
     ''' Checked means RequiredTime holds a value.
     ''' </summary>
     Property RequiredTime_IsChecked As Boolean
        Get
            Return RequiredTime IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue = RequiredTime IsNot Nothing
            If value = False Then
                RequiredTime = Nothing
            Else
                ' Checking sets today's date at midnight local time, overwriting any existing
                ' value.
                RequiredTime = Date.Now.Date
            End If
            RaisePropertyChanged("RequiredTime_IsChecked")
            ' Raised on every toggle so the CheckBox and visibility stay current regardless of
            ' whether the value changed.
            RaisePropertyChanged("RequiredTime_Visible")
            'Raise modifed event for IsChecked property, so CheckBox triggers the ToggleSwitch
            PropertyModified("RequiredTime_IsChecked", OldValue)
        End Set
    End Property
    
    ReadOnly Property RequiredTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiredTime")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' Under Explicit and Entry mode an unset time hides the control.
                            If RequiredTime Is Nothing = True Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property RequiredTime_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("RequiredTime")
            If Result = "" Then Result = "Enter RequiredTime"
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' RequiredWeekStart is a plain Date, so there is no empty branch: without a user format or a
    ''' model, the default Date value is formatted rather than an empty string.
    ''' </summary>
    ReadOnly Property RequiredWeekStart_Formatted As String
        Get
            'This function will return the property formatted according to the properties format masks
            Dim Result As String = ""
            If Me.UserGetFormattedValue("RequiredWeekStart", Result) = False Then
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequiredWeekStart)
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblSLARequestChange", "RequiredWeekStart")>
    Property RequiredWeekStart As Date
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' Nothing converts to the default Date for this non-nullable property.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RequiredWeekStart
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.RequiredWeekStart
            If ChangePropertyValue(ItemModel.RequiredWeekStart, value, "RequiredWeekStart") = True Then
                RaisePropertyChanged("RequiredWeekStart")
                ' Both the raw value and its formatted text are refreshed on a real change;
                ' visibility is not raised here.
                RaisePropertyChanged("RequiredWeekStart_Formatted")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RequiredWeekStart", OldValue)

        End Set
    End Property
    ReadOnly Property RequiredWeekStart_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("RequiredWeekStart", Result) = False Then
                Return XperiosLanguage.GetLanguageString("RequiredWeekStart", "Required Week Start")
            End If
            Return Result
        End Get
    End Property
    
    ReadOnly Property RequiredWeekStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiredWeekStart")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            ' Comparing a Date with Nothing tests against the default Date, so
                            ' Entry mode hides the field only when that default is stored or no
                            ' model is loaded.
                            If RequiredWeekStart = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property RequiredWeekStart_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("RequiredWeekStart")
            If Result = "" Then Result = "Enter RequiredWeekStart"
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Non-nullable GUID for the SLARequestChange row itself, on tblSLARequestChange.
    ''' </summary>
    <VSEditor("tblSLARequestChange", "SLARequestChange")>
    Property SLARequestChange As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No model yields the Guid default, the same value a blank key would have.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SLARequestChange
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.SLARequestChange
            ' Only this property is notified; its visibility does not depend on the value.
            If ChangePropertyValue(ItemModel.SLARequestChange, value, "SLARequestChange") = True Then
                RaisePropertyChanged("SLARequestChange")
            End If
            'Changes to the property have changed the underlying model, so mark as modified
            ItemModel.MarkAsModified()
            'Set whole collection as modified if attached to a collection
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("SLARequestChange", OldValue)

        End Set
    End Property
    ReadOnly Property SLARequestChange_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SLARequestChange", Result) = False Then
                ' The built-in English label is "SLARequest Change", used only when
                ' UserGetLabelDsc has no label.
                Return XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
            End If
            Return Result
        End Get
    End Property
    
    ''' <summary>
    ''' Both ViewMode branches return True, so the key is shown under Explicit in every view mode;
    ''' only NotVisible or an unhandled result hides it.
    ''' </summary>
    ReadOnly Property SLARequestChange_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLARequestChange")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Explicit
                    Select Case ViewMode
                        Case ViewModeEnum.Entry
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property SLARequestChange_ToolTip As String
        Get
            Dim Result = Me.UserDefinedToolTip("SLARequestChange")
            If Result = "" Then Result = "Enter SLARequestChange"
            Return Result
        End Get
    End Property

#Region "Non-Visual Properties"
    'Non-Visual Properties
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            'Returns the parent collection ViewModel
            If ParentCollection Is Nothing = True Then Return Nothing
            ' Delegates to the parent collection. There is no parent in design mode, so the guard
            ' above returns Nothing there.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            'Returns the parent collection ContainerViewModel
            If ParentCollection Is Nothing = True Then Return Nothing
            ' Also delegated to the parent collection, and guarded the same way, so
            ' detached-but-parented items still resolve their container.
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region
#End Region

End Class

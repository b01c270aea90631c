' Wraps one annual-summary-by-teacher model so that a list view can bind to it, edit it and track
' changes to it. The constructor links the row to its parent collection and, when attached, adds
' it to VmList. The model is assigned later through ItemModel, and until then every field reads as
' Nothing or a default. Each field setter writes through ChangePropertyValue, raises
' notifications, marks the model, the row and, for attached rows, the parent collection as
' modified, and then logs through PropertyModified. Labels, visibility and tooltips are resolved
' by property name, with user overrides first and built-in fallbacks after, and visibility also
' depends on ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.[Shared].ViewModels
''' <summary>
''' Row view model for one applicant in the annual summary by teacher. Each model field is exposed
''' as a value property plus _Label, _Visible and _ToolTip companions. Nullable fields also get
''' _IsChecked, and dates get _Formatted. All notifications and user lookups pass the property name
''' as a string, so renaming a property means changing those strings too.
''' </summary>
Public Class TuitionApplicant_SelectAnnualSummaryByTeacherViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' In design mode neither the parent nor Attached is assigned, so ParentCollection stays
    ''' Nothing and the row is never added to a list.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As TuitionApplicant_SelectAnnualSummaryByTeacherViewModelCollection, ByVal Attach As Boolean)
        ' Outside design mode, the parent link and the attach flag are stored before
        ' InitialiseViewModel runs. Both are therefore in place for that call and for the VmList
        ' add just below.
        If Not Bootstrapper.IsDesignMode Then
            ' ParentListCollection is the untyped store behind ParentCollection. The typed
            ' property below casts it back, so whatever is passed here is what the setters and the
            ' two parent accessors use later.
            Me.ParentListCollection = ParentCollection
            ' In this class, Attached is set only here, on the same branch that stores the parent.
            ' Every setter reads it to decide whether an edit also flags
            ' ParentCollection.Modified.
            Me.Attached = Attach
            If Attach Then
                ' An attached row is already in VmList before InitialiseViewModel and
                ' DefineMenuToolBar run. Constructing twice with the same collection and Attach =
                ' True adds two rows.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' These three steps run in design mode as well. No model is assigned here: until
        ' ItemModelBase is set, getters return Nothing or defaults and setters do nothing.
        ItemTypeDsc = "TuitionApplicant_SelectAnnualSummaryByTeachers"
        InitialiseViewModel()
        ' The design-mode factory at the end of the class relies on this order. It constructs the
        ' row and assigns its fresh model only after both of these calls have returned.
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Every field getter and setter below goes through this typed view of ItemModelBase. Replacing
    ''' the model therefore switches all value, visibility and formatted properties to the new data
    ''' at once. Labels and tooltips do not read the model.
    ''' </summary>
    Public Property ItemModel As TuitionApplicant_SelectAnnualSummaryByTeacherModel
        Get
            ' Nothing passes through as Nothing. A base model of any other class throws
            ' InvalidCastException on read.
            Return CType(ItemModelBase, TuitionApplicant_SelectAnnualSummaryByTeacherModel)
        End Get
        Set(value As TuitionApplicant_SelectAnnualSummaryByTeacherModel)
            ' The setter only stores the model. Code in this class raises no field notification
            ' when the model is swapped.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Every setter uses this for attached rows, and so do the two parent accessors near the end of
    ''' the class. For an attached row built outside design mode, it is the collection whose VmList
    ''' received this row.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TuitionApplicant_SelectAnnualSummaryByTeacherViewModelCollection
        Get
            ' This is Nothing whenever the row was built in design mode, because the constructor
            ' skips the parent assignment there.
            Return CType(ParentListCollection, TuitionApplicant_SelectAnnualSummaryByTeacherViewModelCollection)
        End Get
    End Property

    'Model:ActivityPlanDsc - Select AnnualSummary By Teacher: Activity Plan Dsc
    <VSEditor("#tmpPhaseII", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' In design mode the getter returns a placeholder, so previews show text and read-only
            ' visibility treats the field as filled.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's own string is returned unchanged. An empty string stored in the
                ' model therefore reaches the UI as empty, not as Nothing.
                Return ItemModel.ActivityPlanDsc
            Else
                ' The result is Nothing when no model is attached, which makes the field read as
                ' empty to the visibility rule.
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' A Nothing value is dropped before anything else happens, so a binding can never
            ' clear a string field to Nothing. An empty string is accepted and tracked like any
            ' other value. With no model attached the assignment is also dropped, and no error is
            ' raised.
            If Value IsNot Nothing Then
                ' The MaxLength of 100 on the VSEditor attribute is not checked here, so a longer
                ' string is handed to ChangePropertyValue as it is.
                If ItemModel IsNot Nothing Then
                    ' Read before ChangePropertyValue so the logged old value is the one in place
                    ' before this assignment.
                    Dim OldValue As String = ItemModel.ActivityPlanDsc
                    ' OldValue was read first, so PropertyModified below receives the value from
                    ' before this assignment whether or not ChangePropertyValue reports a change.
                    If ChangePropertyValue(ItemModel.ActivityPlanDsc, Value, "ActivityPlanDsc") Then
                        RaisePropertyChanged("ActivityPlanDsc")
                    End If
                    ' The model, this row and, for attached rows, the parent collection are all
                    ' marked modified on every assignment that gets this far. This includes an
                    ' assignment that repeats the current value. Only the change notifications
                    ' above depend on ChangePropertyValue reporting a change.
                    ItemModel.MarkAsModified()
                    ' Only attached rows mark the parent collection as modified; a detached row
                    ' keeps its edit state to itself.
                    If Attached Then
                        ' ParentCollection is not checked for Nothing here. In this class,
                        ' Attached becomes True only on the constructor branch that also stores
                        ' the parent collection.
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    ' This is logged last, after the model and flags are updated. Every setter in
                    ' this class passes True as the third argument.
                    PropertyModified("ActivityPlanDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The built-in English fallback is "Activity Plan", which is shorter than the property name. A
    ''' user-defined label replaces it whenever UserGetLabelDsc returns True, even if that label is
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc and returns True when a user-defined label exists.
            ' Otherwise the label comes from the language lookup keyed by the property name, with
            ' the English text passed as the fallback.
            If Not UserGetLabelDsc("ActivityPlanDsc", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' This visibility rule is shared by every field. ForceHidden and ForceVisible win
            ' outright. Visible shows the field in every view mode except ReadOnly, where an empty
            ' value hides it. Any other check result hides it.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' Worked example when the check returns Visible: in ReadOnly mode, "Piano"
                    ' shows the field, while "" or Nothing hides it. In any other view mode the
                    ' field shows whatever its value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In VB, comparing a string with "" is also True when the string is
                            ' Nothing. So in read-only mode a missing value hides the field
                            ' exactly as an empty one does.
                            If ActivityPlanDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            ' UserDefinedToolTip can override the text. A Nothing result also compares equal to
            ' "", so the fallback applies in both cases. The fallback uses the raw property name
            ' and does not go through the language lookup that labels use.
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            If ToolTip = "" Then
                ToolTip = "Enter ActivityPlanDsc"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Adult - Select AnnualSummary By Teacher: Adult
    <VSEditor("#tmpPhaseII", "Adult")>
    Public Property Adult As Boolean?
        Get
            ' Design mode shows False so checkbox previews render a definite state.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                ' Nothing is returned both for an empty field and for a missing model, so callers
                ' cannot tell the two apart.
                If ItemModel.Adult.HasValue Then
                    ' Returns the stored True or False. A stored False is still a value, so
                    ' Adult_IsChecked reads True for it.
                    Return ItemModel.Adult
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Boolean?)
            ' Unlike the string setters, nullable setters accept Nothing, which is how these
            ' fields get cleared.
            If ItemModel IsNot Nothing Then
                ' OldValue keeps the nullable exactly as it was. A change from empty to True is
                ' therefore logged with Nothing as the old value.
                Dim OldValue As Boolean? = ItemModel.Adult
                If ChangePropertyValue(ItemModel.Adult, Value, "Adult") Then
                    RaisePropertyChanged("Adult")
                    ' Adult_Visible is raised with the value, but its getter never reads Adult.
                    ' The refresh only re-runs UserCodeCheckVisibility and the view mode switch
                    ' for this field.
                    RaisePropertyChanged("Adult_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Adult", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Adult_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Adult", LabelDsc) Then
                ' The lookup key and the English fallback are both "Adult". Without a translation
                ' or a user label, the label text is the property name itself.
                Return XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' IsChecked only mirrors whether Adult holds a value. Unchecking clears Adult through its own
    ''' setter, which does the model and collection tracking. Checking leaves Adult empty, so the
    ''' getter goes on returning False until a value is actually set.
    ''' </summary>
    Public Property Adult_IsChecked As Boolean
        Get
            ' Example: Adult = True gives True, Adult = False gives True, and only an empty Adult
            ' gives False. In design mode the Adult getter returns False, so this reads True
            ' there.
            Return Adult.HasValue
        End Get
        Set(Value As Boolean)
            Dim OldValue As Boolean = Adult.HasValue
            ' Only the unchecked case changes data. The IsChecked and Visible notifications below
            ' are raised on every assignment, even when nothing changed.
            If Not Value Then
                ' Clearing goes through the Adult setter. Its model write, notifications, tracking
                ' flags and "Adult" log entry therefore all happen before the "Adult_IsChecked"
                ' entry logged below.
                Adult = Nothing
            End If
            RaisePropertyChanged("Adult_IsChecked")
            RaisePropertyChanged("Adult_Visible")
            ' OldValue here is the former HasValue flag, not the former Adult value.
            PropertyModified("Adult_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Adult_Visible As Boolean
        Get
            ' The check is keyed by the field's name string. A user check that returns ForceHidden
            ' hides the checkbox even when Adult holds a value.
            Select Case UserCodeCheckVisibility("Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' Adult has no ReadOnly branch, so it shows in every view mode even when
                    ' empty.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Adult_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Adult")
            If ToolTip = "" Then
                ToolTip = "Enter Adult"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact1ContactID - Select AnnualSummary By Teacher: Contact 1Contact ID
    <VSEditor("#tmpPhaseII", "Contact1ContactID")>
    Public Property Contact1ContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A stored ID is returned as it is. An empty ID and a missing model both produce
                ' Nothing, and the read-only visibility rule below treats the two the same way.
                If ItemModel.Contact1ContactID.HasValue Then
                    Return ItemModel.Contact1ContactID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Contact1ContactID
                If ChangePropertyValue(ItemModel.Contact1ContactID, Value, "Contact1ContactID") Then
                    RaisePropertyChanged("Contact1ContactID")
                    ' Contact1ContactID_Visible depends on whether an ID is present in ReadOnly
                    ' mode, so it is refreshed with the value. Clearing the ID in that mode hides
                    ' the field.
                    RaisePropertyChanged("Contact1ContactID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The logged old value is the nullable read before ChangePropertyValue. It is
                ' Nothing when no ID was stored.
                PropertyModified("Contact1ContactID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1ContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1ContactID", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact1ContactID", "Contact 1Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Contact1ContactID_IsChecked As Boolean
        Get
            ' Reads through the Contact1ContactID getter, not the model. In design mode this is
            ' True, because that getter always returns a Guid there. With no model it is False.
            Return Contact1ContactID.HasValue
        End Get
        Set(Value As Boolean)
            ' HasValue is captured before anything changes, so the log entry at the end records
            ' whether an ID was present before this assignment.
            Dim OldValue As Boolean = Contact1ContactID.HasValue
            If Not Value Then
                Contact1ContactID = Nothing
            Else
                Contact1ContactID = Nothing
            End If
            ' These two notifications are raised on every assignment. They follow the
            ' Contact1ContactID setter's own notifications, which that setter raises only when
            ' ChangePropertyValue reports a change.
            RaisePropertyChanged("Contact1ContactID_IsChecked")
            RaisePropertyChanged("Contact1ContactID_Visible")
            PropertyModified("Contact1ContactID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' Example when the check returns Visible: in ReadOnly mode a stored ID shows
                    ' the field and a missing one hides it. Every other view mode shows the field
                    ' even without an ID.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' For a nullable value, Is Nothing is True exactly when HasValue is
                            ' False, so an empty ID hides the field in read-only mode.
                            If Contact1ContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ContactID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact1ContactID")
            If ToolTip = "" Then
                ToolTip = "Enter Contact1ContactID"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact1Email - Select AnnualSummary By Teacher: Contact 1Email
    <VSEditor("#tmpPhaseII", "Contact1Email", MaxLength:=100)>
    Public Property Contact1Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact1Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact1Email
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' The attribute's MaxLength of 100 is not enforced here. Any length reaches
            ' ChangePropertyValue, and only Nothing is stopped.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.Contact1Email
                    If ChangePropertyValue(ItemModel.Contact1Email, Value, "Contact1Email") Then
                        RaisePropertyChanged("Contact1Email")
                        ' Contact1Email_Visible depends on the value in ReadOnly mode, so it is
                        ' refreshed here. Changing a stored address to "" in that mode hides the
                        ' field.
                        RaisePropertyChanged("Contact1Email_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("Contact1Email", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1Email_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1Email", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact1Email", "Contact 1Email")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' An unattached model makes the getter return Nothing, which also
                            ' compares equal to "". So in ReadOnly mode a row with no model hides
                            ' this field.
                            If Contact1Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1Email_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact1Email")
            If ToolTip = "" Then
                ToolTip = "Enter Contact1Email"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact1FirstName - Select AnnualSummary By Teacher: Contact 1First Name
    <VSEditor("#tmpPhaseII", "Contact1FirstName", MaxLength:=30)>
    Public Property Contact1FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact1FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact1FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' MaxLength is 30 on the attribute, but nothing here enforces it. A 40-character name
            ' is passed on as given.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.Contact1FirstName
                    If ChangePropertyValue(ItemModel.Contact1FirstName, Value, "Contact1FirstName") Then
                        RaisePropertyChanged("Contact1FirstName")
                        ' Refreshing Contact1FirstName_Visible only matters in ReadOnly mode,
                        ' where an empty first name hides the field.
                        RaisePropertyChanged("Contact1FirstName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("Contact1FirstName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1FirstName", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact1FirstName", "Contact 1First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode, "" or Nothing hides the field. A single space does
                            ' not compare equal to "", so it keeps the field shown.
                            If Contact1FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1FirstName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact1FirstName")
            If ToolTip = "" Then
                ToolTip = "Enter Contact1FirstName"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact1LastName - Select AnnualSummary By Teacher: Contact 1Last Name
    <VSEditor("#tmpPhaseII", "Contact1LastName", MaxLength:=30)>
    Public Property Contact1LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact1LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact1LastName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' The attribute allows 30 characters, but this setter checks only for Nothing and for
            ' a missing model.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.Contact1LastName
                    If ChangePropertyValue(ItemModel.Contact1LastName, Value, "Contact1LastName") Then
                        RaisePropertyChanged("Contact1LastName")
                        ' The visibility notification accompanies every real change, because an
                        ' emptied last name hides the field in ReadOnly mode.
                        RaisePropertyChanged("Contact1LastName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("Contact1LastName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1LastName", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact1LastName", "Contact 1Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Same empty-string rule as the other text fields: in ReadOnly mode a
                            ' Nothing or "" last name hides the field, and any other text shows
                            ' it.
                            If Contact1LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1LastName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact1LastName")
            If ToolTip = "" Then
                ToolTip = "Enter Contact1LastName"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact1RelationshipType - Select AnnualSummary By Teacher: Contact 1Relationship Type
    <VSEditor("#tmpPhaseII", "Contact1RelationshipType", MaxLength:=50)>
    Public Property Contact1RelationshipType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact1RelationshipType Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact1RelationshipType
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' MaxLength 50 comes from the attribute only. The setter passes longer text through
            ' unchanged.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.Contact1RelationshipType
                    If ChangePropertyValue(ItemModel.Contact1RelationshipType, Value, "Contact1RelationshipType") Then
                        RaisePropertyChanged("Contact1RelationshipType")
                        ' Contact1RelationshipType_Visible is refreshed here because its ReadOnly
                        ' branch tests this value for "".
                        RaisePropertyChanged("Contact1RelationshipType_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("Contact1RelationshipType", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1RelationshipType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1RelationshipType", LabelDsc) Then
                ' The English fallback text is passed exactly as written. Translations are looked
                ' up by the key "Contact1RelationshipType".
                Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A relationship type of "" or Nothing hides the field only in
                            ' ReadOnly mode. Other modes show it so that a value can be entered.
                            If Contact1RelationshipType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1RelationshipType_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact1RelationshipType")
            If ToolTip = "" Then
                ToolTip = "Enter Contact1RelationshipType"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact1ZendevioID - Select AnnualSummary By Teacher: Contact 1Zendevio ID
    <VSEditor("#tmpPhaseII", "Contact1ZendevioID")>
    Public Property Contact1ZendevioID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Contact1ZendevioID.HasValue Then
                    Return ItemModel.Contact1ZendevioID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Contact1ZendevioID
                If ChangePropertyValue(ItemModel.Contact1ZendevioID, Value, "Contact1ZendevioID") Then
                    RaisePropertyChanged("Contact1ZendevioID")
                    ' The _Visible notification is needed because the ReadOnly branch below tests
                    ' this ID for Nothing.
                    RaisePropertyChanged("Contact1ZendevioID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old ID is logged even when ChangePropertyValue reported no change. The log
                ' entry then carries the same value that is still stored.
                PropertyModified("Contact1ZendevioID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1ZendevioID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1ZendevioID", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact1ZendevioID", "Contact 1Zendevio ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Contact1ZendevioID_IsChecked As Boolean
        Get
            ' Reads through the property getter, so a missing model reads as unchecked and a
            ' design-mode row reads as checked.
            Return Contact1ZendevioID.HasValue
        End Get
        Set(Value As Boolean)
            ' OldValue records presence only, not the former ID.
            Dim OldValue As Boolean = Contact1ZendevioID.HasValue
            If Not Value Then
                Contact1ZendevioID = Nothing
            Else
                Contact1ZendevioID = Nothing
            End If
            ' Raised on every assignment, after any notifications the Contact1ZendevioID setter
            ' raised.
            RaisePropertyChanged("Contact1ZendevioID_IsChecked")
            RaisePropertyChanged("Contact1ZendevioID_Visible")
            PropertyModified("Contact1ZendevioID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Example when the check returns Visible: in ReadOnly mode a stored ID
                            ' shows the field and a cleared one hides it. Other modes always show
                            ' it.
                            If Contact1ZendevioID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ZendevioID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact1ZendevioID")
            If ToolTip = "" Then
                ToolTip = "Enter Contact1ZendevioID"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact2ContactID - Select AnnualSummary By Teacher: Contact 2Contact ID
    <VSEditor("#tmpPhaseII", "Contact2ContactID")>
    Public Property Contact2ContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Contact2ContactID.HasValue Then
                    Return ItemModel.Contact2ContactID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Contact2ContactID
                If ChangePropertyValue(ItemModel.Contact2ContactID, Value, "Contact2ContactID") Then
                    RaisePropertyChanged("Contact2ContactID")
                    ' Refreshing the visibility lets a read-only view drop the field as soon as
                    ' the ID is cleared.
                    RaisePropertyChanged("Contact2ContactID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The log entry uses the name "Contact2ContactID" and the ID read before the
                ' assignment, which may be Nothing.
                PropertyModified("Contact2ContactID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2ContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2ContactID", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact2ContactID", "Contact 2Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Contact2ContactID_IsChecked As Boolean
        Get
            ' True whenever the getter yields an ID. That covers design mode, where the getter
            ' always returns a Guid.
            Return Contact2ContactID.HasValue
        End Get
        Set(Value As Boolean)
            ' The presence flag is saved first, so PropertyModified below can log whether an ID
            ' existed before this assignment.
            Dim OldValue As Boolean = Contact2ContactID.HasValue
            If Not Value Then
                Contact2ContactID = Nothing
            Else
                Contact2ContactID = Nothing
            End If
            ' These run unconditionally, unlike the value notifications inside the
            ' Contact2ContactID setter, which depend on ChangePropertyValue.
            RaisePropertyChanged("Contact2ContactID_IsChecked")
            RaisePropertyChanged("Contact2ContactID_Visible")
            PropertyModified("Contact2ContactID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode an empty Contact2ContactID hides the field, and any
                            ' stored ID shows it.
                            If Contact2ContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2ContactID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact2ContactID")
            If ToolTip = "" Then
                ToolTip = "Enter Contact2ContactID"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact2Email - Select AnnualSummary By Teacher: Contact 2Email
    <VSEditor("#tmpPhaseII", "Contact2Email", MaxLength:=100)>
    Public Property Contact2Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact2Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact2Email
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' MaxLength 100 is declared on the attribute and is not checked here. Only a Nothing
            ' value or a missing model stops the assignment.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.Contact2Email
                    If ChangePropertyValue(ItemModel.Contact2Email, Value, "Contact2Email") Then
                        RaisePropertyChanged("Contact2Email")
                        ' Contact2Email_Visible is raised because an empty address hides the field
                        ' in ReadOnly mode.
                        RaisePropertyChanged("Contact2Email_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("Contact2Email", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2Email_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2Email", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact2Email", "Contact 2Email")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact2Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Both Nothing and "" hide the field in ReadOnly mode. A row whose
                            ' model is missing therefore hides it as well.
                            If Contact2Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2Email_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact2Email")
            If ToolTip = "" Then
                ToolTip = "Enter Contact2Email"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact2IncludeInCorrespondence - Select AnnualSummary By Teacher: Contact 2Include In Correspondence
    <VSEditor("#tmpPhaseII", "Contact2IncludeInCorrespondence")>
    Public Property Contact2IncludeInCorrespondence As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns False, a definite value, so
                ' Contact2IncludeInCorrespondence_IsChecked reads True in previews.
                Return False
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Contact2IncludeInCorrespondence.HasValue Then
                    ' Returns the stored True or False, so callers see False as a real answer,
                    ' separate from an empty field.
                    Return ItemModel.Contact2IncludeInCorrespondence
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Boolean?)
            If ItemModel IsNot Nothing Then
                ' OldValue is captured as a nullable, so clearing the flag logs the former True or
                ' False.
                Dim OldValue As Boolean? = ItemModel.Contact2IncludeInCorrespondence
                If ChangePropertyValue(ItemModel.Contact2IncludeInCorrespondence, Value, "Contact2IncludeInCorrespondence") Then
                    RaisePropertyChanged("Contact2IncludeInCorrespondence")
                    ' The visibility getter for this field never reads the value. This
                    ' notification only makes bindings re-run the user visibility check.
                    RaisePropertyChanged("Contact2IncludeInCorrespondence_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Contact2IncludeInCorrespondence", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2IncludeInCorrespondence", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Contact2IncludeInCorrespondence_IsChecked As Boolean
        Get
            ' Example: a stored True or False reads as checked, and only an empty value reads as
            ' unchecked.
            Return Contact2IncludeInCorrespondence.HasValue
        End Get
        Set(Value As Boolean)
            Dim OldValue As Boolean = Contact2IncludeInCorrespondence.HasValue
            ' Checking leaves Contact2IncludeInCorrespondence empty, so IsChecked reads False
            ' again until True or False is assigned.
            If Not Value Then
                Contact2IncludeInCorrespondence = Nothing
            End If
            RaisePropertyChanged("Contact2IncludeInCorrespondence_IsChecked")
            ' Raised even when nothing changed, for example when an empty field is checked and
            ' stays empty.
            RaisePropertyChanged("Contact2IncludeInCorrespondence_Visible")
            PropertyModified("Contact2IncludeInCorrespondence_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        ' Contact2IncludeInCorrespondence has no ReadOnly branch, so it shows even
                        ' when empty.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact2IncludeInCorrespondence")
            If ToolTip = "" Then
                ToolTip = "Enter Contact2IncludeInCorrespondence"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Contact2ZendevioID - Select AnnualSummary By Teacher: Contact 2Zendevio ID
    <VSEditor("#tmpPhaseII", "Contact2ZendevioID")>
    Public Property Contact2ZendevioID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Contact2ZendevioID.HasValue Then
                    Return ItemModel.Contact2ZendevioID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Contact2ZendevioID
                If ChangePropertyValue(ItemModel.Contact2ZendevioID, Value, "Contact2ZendevioID") Then
                    RaisePropertyChanged("Contact2ZendevioID")
                    ' Refreshing _Visible matters because the ReadOnly branch tests this ID for
                    ' Nothing.
                    RaisePropertyChanged("Contact2ZendevioID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Contact2ZendevioID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2ZendevioID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact2ZendevioID", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Contact2ZendevioID", "Contact 2Zendevio ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Contact2ZendevioID_IsChecked As Boolean
        Get
            ' Reads through the property, so design mode reads as checked and a missing model
            ' reads as unchecked.
            Return Contact2ZendevioID.HasValue
        End Get
        Set(Value As Boolean)
            ' OldValue here is the former presence flag, used only for the log entry at the end.
            Dim OldValue As Boolean = Contact2ZendevioID.HasValue
            If Not Value Then
                Contact2ZendevioID = Nothing
            Else
                Contact2ZendevioID = Nothing
            End If
            ' These two notifications and the log entry run on every assignment, whether or not
            ' the ID itself changed.
            RaisePropertyChanged("Contact2ZendevioID_IsChecked")
            RaisePropertyChanged("Contact2ZendevioID_Visible")
            PropertyModified("Contact2ZendevioID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Example: in ReadOnly mode a stored ID shows the field and an empty
                            ' one hides it. Every other mode shows it.
                            If Contact2ZendevioID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2ZendevioID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Contact2ZendevioID")
            If ToolTip = "" Then
                ToolTip = "Enter Contact2ZendevioID"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:ContactName - Select AnnualSummary By Teacher: Contact Name
    <VSEditor("#tmpPhaseII", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' The attribute's MaxLength of 100 is not enforced by this setter, and Nothing is
            ' silently ignored.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.ContactName
                    If ChangePropertyValue(ItemModel.ContactName, Value, "ContactName") Then
                        RaisePropertyChanged("ContactName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("ContactName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactName", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode an empty or Nothing ContactName hides the field. In
                            ' any other mode it is shown so that a name can be entered.
                            If ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ContactName")
            If ToolTip = "" Then
                ToolTip = "Enter ContactName"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:FinishDate - Select AnnualSummary By Teacher: Finish Date
    <VSEditor("#tmpPhaseII", "FinishDate")>
    Public Property FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning text from a Date? property relies on Option Strict Off. The string is
                ' converted to a Date at run time under the current culture's conversion rules.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                ' The stored date is returned with any time part it carries. Only
                ' FinishDate_Formatted drops the time, when it formats the value.
                If ItemModel.FinishDate.HasValue Then
                    Return ItemModel.FinishDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Date?)
            If ItemModel IsNot Nothing Then
                ' OldValue is read before ChangePropertyValue, so the log keeps the date in place
                ' before this assignment, or Nothing when none was set.
                Dim OldValue As Date? = ItemModel.FinishDate
                If ChangePropertyValue(ItemModel.FinishDate, Value, "FinishDate") Then
                    RaisePropertyChanged("FinishDate")
                    ' _Formatted is derived from FinishDate, so it is notified with it. Without
                    ' this, bound date text would go stale.
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("FinishDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' UserGetFormattedValue can supply the whole display string. Otherwise the date is
            ' shown as dd-MMM-yy in the UI culture, so the month abbreviation follows the display
            ' language, not the formatting culture. Under an English UI culture the design-mode
            ' value shows as "01-Jan-00". An empty date with no user override gives "".
            If Not UserGetFormattedValue("FinishDate", FormattedValue) Then
                If FinishDate.HasValue Then
                    ' "dd" gives a two-digit day, "MMM" the abbreviated month name of the UI
                    ' culture and "yy" the last two digits of the year. The time of day is not
                    ' shown.
                    FormattedValue = CType(FinishDate, Date).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FinishDate", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property FinishDate_IsChecked As Boolean
        Get
            ' True for any stored date, including one seeded by checking the box. It is False
            ' after unchecking and whenever no model is attached.
            Return FinishDate.HasValue
        End Get
        Set(Value As Boolean)
            ' OldValue is HasValue before the change. Assigning True while a date is already
            ' stored still takes the Else branch, which replaces that date with today's.
            Dim OldValue As Boolean = FinishDate.HasValue
            If Not Value Then
                ' Unchecking clears the date through the FinishDate setter. That setter raises
                ' FinishDate_Formatted, so bound date text becomes "".
                FinishDate = Nothing
            Else
                ' Checking seeds today's date at local midnight. This goes through the FinishDate
                ' setter, which raises FinishDate, _Formatted and _Visible and marks the row
                ' modified.
                FinishDate = Date.Now.Date
            End If
            ' Raised after the notifications from the FinishDate setter, and on every assignment,
            ' including repeated checks.
            RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")
            PropertyModified("FinishDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' An empty date hides the field in read-only mode. In other modes it
                            ' stays visible so a date can be entered.
                            If FinishDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("FinishDate")
            If ToolTip = "" Then
                ToolTip = "Enter FinishDate"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:Gender - Select AnnualSummary By Teacher: Gender
    <VSEditor("#tmpPhaseII", "Gender")>
    Public Property Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Gender.HasValue Then
                    ' Returns the stored Guid. An empty value and a missing model both come back
                    ' as Nothing.
                    Return ItemModel.Gender
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Gender
                If ChangePropertyValue(ItemModel.Gender, Value, "Gender") Then
                    RaisePropertyChanged("Gender")
                    ' Gender_Visible is refreshed because its ReadOnly branch hides the field when
                    ' no Guid is stored.
                    RaisePropertyChanged("Gender_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Gender", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Gender_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Gender", LabelDsc) Then
                ' The built-in fallback is "Gender", the same text that GenderDsc_Label uses. Both
                ' fields therefore show the same label unless a translation or a user label tells
                ' them apart.
                Return XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Gender_IsChecked As Boolean
        Get
            ' Reads through the Gender getter, so it is True in design mode and False without a
            ' model.
            Return Gender.HasValue
        End Get
        Set(Value As Boolean)
            ' Only presence is captured here, not the former Guid. The Gender setter logs the Guid
            ' itself when it is called.
            Dim OldValue As Boolean = Gender.HasValue
            If Not Value Then
                Gender = Nothing
            Else
                Gender = Nothing
            End If
            ' Raised on every assignment, after the Gender setter has handled the model, the flags
            ' and its own log entry.
            RaisePropertyChanged("Gender_IsChecked")
            RaisePropertyChanged("Gender_Visible")
            PropertyModified("Gender_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode an empty Gender hides the field, and any stored
                            ' Guid shows it.
                            If Gender Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Gender_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Gender")
            If ToolTip = "" Then
                ToolTip = "Enter Gender"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:GenderDsc - Select AnnualSummary By Teacher: Gender
    <VSEditor("#tmpPhaseII", "GenderDsc", MaxLength:=30)>
    Public Property GenderDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GenderDsc
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' MaxLength 30 is declared on the attribute but not checked here. Only Nothing and a
            ' missing model stop the write.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.GenderDsc
                    If ChangePropertyValue(ItemModel.GenderDsc, Value, "GenderDsc") Then
                        RaisePropertyChanged("GenderDsc")
                        ' The visibility notification matters because an emptied GenderDsc hides
                        ' the field in ReadOnly mode.
                        RaisePropertyChanged("GenderDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("GenderDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property GenderDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("GenderDsc", LabelDsc) Then
                ' Shares the fallback text "Gender" with Gender_Label. The lookup key "GenderDsc"
                ' still lets a translation give it different text.
                Return XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property GenderDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Example when the check returns Visible: in ReadOnly mode "" hides
                            ' the field and any non-empty text shows it. Other modes show it
                            ' always.
                            If GenderDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GenderDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("GenderDsc")
            If ToolTip = "" Then
                ToolTip = "Enter GenderDsc"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:LastTaught - Select AnnualSummary By Teacher: Last Taught
    <VSEditor("#tmpPhaseII", "LastTaught")>
    Public Property LastTaught As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same design-mode text as FinishDate is converted to a Date at run time, so
                ' LastTaught_Formatted shows a formatted date in previews.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LastTaught.HasValue Then
                    ' The stored date is returned as is, including any time part. Formatting in
                    ' LastTaught_Formatted drops the time.
                    Return ItemModel.LastTaught
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Date?)
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue, so the log records the date that was in
                ' place, or Nothing.
                Dim OldValue As Date? = ItemModel.LastTaught
                If ChangePropertyValue(ItemModel.LastTaught, Value, "LastTaught") Then
                    RaisePropertyChanged("LastTaught")
                    ' LastTaught_Formatted is derived from LastTaught and must be notified with
                    ' it.
                    RaisePropertyChanged("LastTaught_Formatted")
                    RaisePropertyChanged("LastTaught_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("LastTaught", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastTaught_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' When UserGetFormattedValue supplies text, that text is used even if LastTaught is
            ' empty.
            If Not UserGetFormattedValue("LastTaught", FormattedValue) Then
                If LastTaught.HasValue Then
                    ' Same fallback as FinishDate_Formatted: dd-MMM-yy in the UI culture, or ""
                    ' when the date is empty.
                    FormattedValue = CType(LastTaught, Date).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property LastTaught_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LastTaught", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LastTaught", "Last Taught")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property LastTaught_IsChecked As Boolean
        Get
            ' Reads through the getter, so any stored date, including a seeded one, reads as
            ' checked.
            Return LastTaught.HasValue
        End Get
        Set(Value As Boolean)
            ' Checking while a date is stored still runs the Else branch, replacing the stored
            ' date with today's.
            Dim OldValue As Boolean = LastTaught.HasValue
            If Not Value Then
                LastTaught = Nothing
            Else
                ' As for FinishDate: checking seeds today's date at local midnight through the
                ' LastTaught setter, so tracking and the derived notifications happen there.
                LastTaught = Date.Now.Date
            End If
            ' These run after the LastTaught setter, so the derived notifications for the date
            ' itself are already out.
            RaisePropertyChanged("LastTaught_IsChecked")
            RaisePropertyChanged("LastTaught_Visible")
            PropertyModified("LastTaught_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastTaught_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastTaught")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode a missing LastTaught hides the field, and any date
                            ' shows it.
                            If LastTaught Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastTaught_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LastTaught")
            If ToolTip = "" Then
                ToolTip = "Enter LastTaught"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:LeaveReason - Select AnnualSummary By Teacher: Leave Reason
    <VSEditor("#tmpPhaseII", "LeaveReason")>
    Public Property LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LeaveReason.HasValue Then
                    ' Returns the stored Guid. An empty value and a missing model both give
                    ' Nothing.
                    Return ItemModel.LeaveReason
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.LeaveReason
                If ChangePropertyValue(ItemModel.LeaveReason, Value, "LeaveReason") Then
                    RaisePropertyChanged("LeaveReason")
                    ' LeaveReason_Visible is refreshed because its ReadOnly rule hides the field
                    ' when no reason is stored.
                    RaisePropertyChanged("LeaveReason_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The log entry carries the former Guid, or Nothing when no reason was stored.
                PropertyModified("LeaveReason", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LeaveReason", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property LeaveReason_IsChecked As Boolean
        Get
            ' True for any stored reason, False when it is empty or no model is attached.
            Return LeaveReason.HasValue
        End Get
        Set(Value As Boolean)
            ' The presence flag is saved before any change, for the IsChecked log entry at the
            ' end.
            Dim OldValue As Boolean = LeaveReason.HasValue
            If Not Value Then
                LeaveReason = Nothing
            Else
                LeaveReason = Nothing
            End If
            ' Raised on every assignment, whether or not the LeaveReason setter reported a change.
            RaisePropertyChanged("LeaveReason_IsChecked")
            RaisePropertyChanged("LeaveReason_Visible")
            PropertyModified("LeaveReason_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode an empty LeaveReason hides the field.
                            If LeaveReason Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LeaveReason")
            If ToolTip = "" Then
                ToolTip = "Enter LeaveReason"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:LessonAttendedCount - Select AnnualSummary By Teacher: Lesson Attended Count
    <VSEditor("#tmpPhaseII", "LessonAttendedCount")>
    Public Property LessonAttendedCount As Integer?
        Get
            ' Design mode returns 1, so the read-only rule, which hides 0, still shows the field
            ' in previews.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LessonAttendedCount.HasValue Then
                    ' Returns the stored count. A stored 0 is a value and is returned as 0, not as
                    ' Nothing.
                    Return ItemModel.LessonAttendedCount
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Integer?)
            If ItemModel IsNot Nothing Then
                ' OldValue is the nullable count from before the assignment, so a change from
                ' empty to 0 logs Nothing as the old value.
                Dim OldValue As Integer? = ItemModel.LessonAttendedCount
                If ChangePropertyValue(ItemModel.LessonAttendedCount, Value, "LessonAttendedCount") Then
                    RaisePropertyChanged("LessonAttendedCount")
                    ' Refreshed with the value because the ReadOnly rule compares the count with
                    ' 0. Going from 4 to 0 hides the field there, and going from 0 to Nothing
                    ' shows it again.
                    RaisePropertyChanged("LessonAttendedCount_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("LessonAttendedCount", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LessonAttendedCount_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LessonAttendedCount", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LessonAttendedCount", "Lesson Attended Count")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property LessonAttendedCount_IsChecked As Boolean
        Get
            ' A count of 0 is a stored value, so it reads as checked here even though the ReadOnly
            ' rule hides that field.
            Return LessonAttendedCount.HasValue
        End Get
        Set(Value As Boolean)
            Dim OldValue As Boolean = LessonAttendedCount.HasValue
            ' Unlike the date fields, checking seeds no default. The count stays empty until a
            ' number is entered.
            If Not Value Then
                LessonAttendedCount = Nothing
            End If
            ' These notifications and the log entry run on every assignment, even when checking
            ' leaves the count empty.
            RaisePropertyChanged("LessonAttendedCount_IsChecked")
            RaisePropertyChanged("LessonAttendedCount_Visible")
            PropertyModified("LessonAttendedCount_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LessonAttendedCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LessonAttendedCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' For an empty count, the comparison with 0 yields Nothing rather than
                            ' False, and If treats that as False. So in read-only mode an empty
                            ' count stays visible and only a stored zero hides the field. Nothing
                            ' gives visible, 0 gives hidden, 3 gives visible.
                            If LessonAttendedCount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LessonAttendedCount_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LessonAttendedCount")
            If ToolTip = "" Then
                ToolTip = "Enter LessonAttendedCount"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:LessonMissedCount - Select AnnualSummary By Teacher: Lesson Missed Count
    <VSEditor("#tmpPhaseII", "LessonMissedCount")>
    Public Property LessonMissedCount As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, as for LessonAttendedCount. Previews therefore show the
                ' field and LessonMissedCount_IsChecked reads True.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LessonMissedCount.HasValue Then
                    ' A stored 0 comes back as 0. Only an empty count or a missing model give
                    ' Nothing.
                    Return ItemModel.LessonMissedCount
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer? = ItemModel.LessonMissedCount
                If ChangePropertyValue(ItemModel.LessonMissedCount, Value, "LessonMissedCount") Then
                    RaisePropertyChanged("LessonMissedCount")
                    ' The ReadOnly rule hides a count of exactly 0, so the visibility must follow
                    ' every change. Setting 2 shows the field and setting 0 hides it.
                    RaisePropertyChanged("LessonMissedCount_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("LessonMissedCount", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LessonMissedCount_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LessonMissedCount", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LessonMissedCount", "Lesson Missed Count")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property LessonMissedCount_IsChecked As Boolean
        Get
            ' Example: 0 reads as checked, 7 reads as checked, and only an empty count reads as
            ' unchecked.
            Return LessonMissedCount.HasValue
        End Get
        Set(Value As Boolean)
            ' Captures presence only. The LessonMissedCount setter logs the numeric old value when
            ' unchecking clears it.
            Dim OldValue As Boolean = LessonMissedCount.HasValue
            ' Checking seeds no default. LessonMissedCount stays empty and IsChecked reads False
            ' until a number is set.
            If Not Value Then
                LessonMissedCount = Nothing
            End If
            RaisePropertyChanged("LessonMissedCount_IsChecked")
            RaisePropertyChanged("LessonMissedCount_Visible")
            PropertyModified("LessonMissedCount_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LessonMissedCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LessonMissedCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Same three-way outcome as LessonAttendedCount_Visible: an empty
                            ' count stays visible in read-only mode, and only a stored 0 hides it.
                            If LessonMissedCount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LessonMissedCount_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LessonMissedCount")
            If ToolTip = "" Then
                ToolTip = "Enter LessonMissedCount"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:PupilEmail - Select AnnualSummary By Teacher: Pupil Email
    <VSEditor("#tmpPhaseII", "PupilEmail", MaxLength:=100)>
    Public Property PupilEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilEmail
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' The attribute declares MaxLength 100, and the setter does not check it. A Nothing
            ' assignment is ignored without any log entry.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.PupilEmail
                    If ChangePropertyValue(ItemModel.PupilEmail, Value, "PupilEmail") Then
                        RaisePropertyChanged("PupilEmail")
                        ' An emptied PupilEmail hides the field in ReadOnly mode, so the
                        ' visibility is refreshed with the value.
                        RaisePropertyChanged("PupilEmail_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("PupilEmail", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilEmail", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilEmail", "Pupil Email")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Example when the check returns Visible: in ReadOnly mode an address
                            ' shows the field, and "" or Nothing hides it.
                            If PupilEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilEmail_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilEmail")
            If ToolTip = "" Then
                ToolTip = "Enter PupilEmail"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:PupilFirstName - Select AnnualSummary By Teacher: Pupil First Name
    <VSEditor("#tmpPhaseII", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilFirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' MaxLength 30 is declared on the attribute only. Longer names pass through this
            ' setter unchanged.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.PupilFirstName
                    If ChangePropertyValue(ItemModel.PupilFirstName, Value, "PupilFirstName") Then
                        RaisePropertyChanged("PupilFirstName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("PupilFirstName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilFirstName", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode an empty or Nothing first name hides the field.
                            ' Other view modes show it regardless.
                            If PupilFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilFirstName")
            If ToolTip = "" Then
                ToolTip = "Enter PupilFirstName"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:PupilID - Select AnnualSummary By Teacher: Pupil ID
    <VSEditor("#tmpPhaseII", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PupilID.HasValue Then
                    ' Returns the stored pupil Guid, or Nothing when it is empty or no model is
                    ' attached.
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, Value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    ' The ReadOnly rule tests this ID for Nothing, so its visibility is refreshed
                    ' with every real change.
                    RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The logged old value is the nullable Guid from before the assignment.
                PropertyModified("PupilID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property PupilID_IsChecked As Boolean
        Get
            ' Reads through the getter, so a design-mode row reads as checked and a row without a
            ' model reads as unchecked.
            Return PupilID.HasValue
        End Get
        Set(Value As Boolean)
            ' Presence is saved before the assignment, for the log entry at the end.
            Dim OldValue As Boolean = PupilID.HasValue
            If Not Value Then
                PupilID = Nothing
            Else
                PupilID = Nothing
            End If
            ' Raised on every assignment, after the PupilID setter's own notifications, if it
            ' raised any.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode a missing PupilID hides the field, and any stored
                            ' Guid shows it.
                            If PupilID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilID")
            If ToolTip = "" Then
                ToolTip = "Enter PupilID"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:PupilLastName - Select AnnualSummary By Teacher: Pupil Last Name
    <VSEditor("#tmpPhaseII", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilLastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilLastName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' MaxLength 30 is only on the attribute. This setter checks just for Nothing and for a
            ' missing model.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.PupilLastName
                    If ChangePropertyValue(ItemModel.PupilLastName, Value, "PupilLastName") Then
                        RaisePropertyChanged("PupilLastName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("PupilLastName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilLastName", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode "" or Nothing hides the field, and a non-empty last
                            ' name shows it.
                            If PupilLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilLastName")
            If ToolTip = "" Then
                ToolTip = "Enter PupilLastName"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:PupilZendevioID - Select AnnualSummary By Teacher: Pupil Zendevio ID
    <VSEditor("#tmpPhaseII", "PupilZendevioID")>
    Public Property PupilZendevioID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PupilZendevioID.HasValue Then
                    ' Returns the stored Guid. An empty value and a missing model both yield
                    ' Nothing.
                    Return ItemModel.PupilZendevioID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.PupilZendevioID
                If ChangePropertyValue(ItemModel.PupilZendevioID, Value, "PupilZendevioID") Then
                    RaisePropertyChanged("PupilZendevioID")
                    ' Refreshing _Visible keeps ReadOnly views in step, since an empty ID hides
                    ' the field there.
                    RaisePropertyChanged("PupilZendevioID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("PupilZendevioID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilZendevioID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilZendevioID", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilZendevioID", "Pupil Zendevio ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property PupilZendevioID_IsChecked As Boolean
        Get
            ' True whenever the getter yields a Guid, which it always does in design mode.
            Return PupilZendevioID.HasValue
        End Get
        Set(Value As Boolean)
            ' Only the presence flag is kept for the log, not the former ID.
            Dim OldValue As Boolean = PupilZendevioID.HasValue
            If Not Value Then
                PupilZendevioID = Nothing
            Else
                PupilZendevioID = Nothing
            End If
            ' These notifications and the log entry follow every assignment, changed or not.
            RaisePropertyChanged("PupilZendevioID_IsChecked")
            RaisePropertyChanged("PupilZendevioID_Visible")
            PropertyModified("PupilZendevioID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Example when the check returns Visible: in ReadOnly mode a stored ID
                            ' shows the field and an empty one hides it. Other modes always show
                            ' it.
                            If PupilZendevioID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilZendevioID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilZendevioID")
            If ToolTip = "" Then
                ToolTip = "Enter PupilZendevioID"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:PupilSchoolYear - Select AnnualSummary By Teacher: Pupil School Year
    <VSEditor("#tmpPhaseII", "PupilSchoolYear", MaxLength:=20)>
    Public Property PupilSchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilSchoolYear Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilSchoolYear
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' The attribute declares MaxLength 20 and nothing here enforces it. A Nothing
            ' assignment leaves the stored value untouched.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.PupilSchoolYear
                    If ChangePropertyValue(ItemModel.PupilSchoolYear, Value, "PupilSchoolYear") Then
                        RaisePropertyChanged("PupilSchoolYear")
                        ' PupilSchoolYear_Visible is refreshed because an empty school year hides
                        ' the field in ReadOnly mode.
                        RaisePropertyChanged("PupilSchoolYear_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("PupilSchoolYear", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilSchoolYear", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode "" or Nothing hides the field, and any non-empty
                            ' text keeps it shown.
                            If PupilSchoolYear = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilSchoolYear")
            If ToolTip = "" Then
                ToolTip = "Enter PupilSchoolYear"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:SchoolYear - Select AnnualSummary By Teacher: School Year
    <VSEditor("#tmpPhaseII", "SchoolYear", MaxLength:=10)>
    Public Property SchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolYear Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SchoolYear
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' MaxLength 10 is carried only by the attribute. The setter passes any non-Nothing
            ' string to ChangePropertyValue.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.SchoolYear
                    If ChangePropertyValue(ItemModel.SchoolYear, Value, "SchoolYear") Then
                        RaisePropertyChanged("SchoolYear")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("SchoolYear", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolYear_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SchoolYear", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode an empty or Nothing SchoolYear hides the field.
                            ' Other modes show it so that a value can be typed.
                            If SchoolYear = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolYear_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SchoolYear")
            If ToolTip = "" Then
                ToolTip = "Enter SchoolYear"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:ServiceTypeCategory - Select AnnualSummary By Teacher: Service Type Category
    <VSEditor("#tmpPhaseII", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 so previews show a non-zero category.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' The model's Byte is returned as stored. A stored 0 reads the same as a row with
                ' no model.
                Return ItemModel.ServiceTypeCategory
            Else
                ' Nothing in a Byte getter converts to 0, so a row without a model reads as
                ' category 0 rather than as empty.
                Return Nothing
            End If
        End Get
        Set(Value As Byte)
            ' There is no Nothing guard here, because a Byte always carries a value; 0 is stored
            ' like any other.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Byte = ItemModel.ServiceTypeCategory
                ' A Byte holds only 0 to 255. In VB, converting a number such as 300 to Byte
                ' throws OverflowException, so such a value fails before this setter is entered.
                If ChangePropertyValue(ItemModel.ServiceTypeCategory, Value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ServiceTypeCategory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", LabelDsc) Then
                ' The key "ServiceTypeCategory" drives translation, and "Service Type Category" is
                ' the English fallback.
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        ' ServiceTypeCategory has no ReadOnly branch, so a category of 0 does not
                        ' hide it.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
            If ToolTip = "" Then
                ToolTip = "Enter ServiceTypeCategory"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:StartDate - Select AnnualSummary By Teacher: Start Date
    <VSEditor("#tmpPhaseII", "StartDate")>
    Public Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same design-mode date text as FinishDate and LastTaught, converted to a Date
                ' at run time, so StartDate_Formatted shows a date in previews.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then
                    ' The stored date is returned with any time part. StartDate_Formatted shows
                    ' only the day, month and year.
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Date?)
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue, so the log keeps the start date in place before
                ' the assignment, or Nothing.
                Dim OldValue As Date? = ItemModel.StartDate
                If ChangePropertyValue(ItemModel.StartDate, Value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    ' StartDate_Formatted is derived from StartDate and must be notified with it.
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("StartDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' Text supplied by UserGetFormattedValue is returned as it is, even when no start date
            ' is stored.
            If Not UserGetFormattedValue("StartDate", FormattedValue) Then
                If StartDate.HasValue Then
                    ' Same fallback as FinishDate_Formatted: dd-MMM-yy in the UI culture, or ""
                    ' when the date is empty.
                    FormattedValue = CType(StartDate, Date).ToString("dd-MMM-yy", System.Threading.Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("StartDate", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property StartDate_IsChecked As Boolean
        Get
            ' Any stored start date reads as checked, including one just seeded by checking the
            ' box.
            Return StartDate.HasValue
        End Get
        Set(Value As Boolean)
            ' Checking while a start date is stored still goes through the Else branch,
            ' overwriting that date with today's.
            Dim OldValue As Boolean = StartDate.HasValue
            If Not Value Then
                StartDate = Nothing
            Else
                ' As for FinishDate: checking seeds today's date at local midnight through the
                ' StartDate setter.
                StartDate = Date.Now.Date
            End If
            ' Raised after the StartDate setter, which has already notified StartDate,
            ' StartDate_Formatted and StartDate_Visible if the date changed.
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            PropertyModified("StartDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode a missing StartDate hides the field.
                            If StartDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("StartDate")
            If ToolTip = "" Then
                ToolTip = "Enter StartDate"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:SubjectDsc - Select AnnualSummary By Teacher: Subject Dsc
    <VSEditor("#tmpPhaseII", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubjectDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SubjectDsc
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' MaxLength 30 is declared on the attribute and is not checked by this setter.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.SubjectDsc
                    If ChangePropertyValue(ItemModel.SubjectDsc, Value, "SubjectDsc") Then
                        RaisePropertyChanged("SubjectDsc")
                        ' An emptied SubjectDsc hides the field in ReadOnly mode, so its
                        ' visibility is refreshed with the value.
                        RaisePropertyChanged("SubjectDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("SubjectDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubjectDsc", LabelDsc) Then
                ' The English fallback is "Subject", not the property name. Translations are still
                ' keyed by "SubjectDsc".
                Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In ReadOnly mode "" or Nothing hides the field, and any subject text
                            ' shows it.
                            If SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SubjectDsc")
            If ToolTip = "" Then
                ToolTip = "Enter SubjectDsc"
            End If
            Return ToolTip
        End Get
    End Property

    'Model:TuitionApplicant - Select AnnualSummary By Teacher: Tuition Applicant
    <VSEditor("#tmpPhaseII", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the stored Guid as is. There is no empty state to test for, unlike the
                ' nullable ID fields.
                Return ItemModel.TuitionApplicant
            Else
                ' The property type is a non-nullable Guid, so Nothing here converts to Guid's
                ' default value. The field therefore never reads as empty, even with no model.
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' As with ServiceTypeCategory, every assignment including the default Guid is stored
            ' and tracked.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TuitionApplicant
                ' Only TuitionApplicant itself is notified. Its visibility getter never reads the
                ' value, and there is no IsChecked companion for it.
                If ChangePropertyValue(ItemModel.TuitionApplicant, Value, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The log receives the previous non-nullable Guid, which is never Nothing.
                PropertyModified("TuitionApplicant", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", LabelDsc) Then
                ' The key "TuitionApplicant" drives translation, and "Tuition Applicant" is the
                ' English fallback.
                Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Select Case ViewMode
                        ' TuitionApplicant shows in every view mode; its value never affects
                        ' visibility.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TuitionApplicant")
            If ToolTip = "" Then
                ToolTip = "Enter TuitionApplicant"
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Both parent accessors return Nothing for a row without a parent, as happens in
            ' design mode, rather than throwing.
            If ParentCollection Is Nothing Then Return Nothing
            ' Delegates to the parent collection, so every row in the same collection reports the
            ' same updateable parent view model.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            ' Like ParentUpdateableViewModel, this reads through the collection, so all rows that
            ' share a collection share this container.
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a new row and model. The model is assigned after construction, so
    ''' InitialiseViewModel and DefineMenuToolBar run before any model exists. Outside design mode
    ''' this row is attached to a fresh collection that holds nothing else.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SelectAnnualSummaryByTeacherViewModel_DesignMode As TuitionApplicant_SelectAnnualSummaryByTeacherViewModel
        Get
            Dim vm As New TuitionApplicant_SelectAnnualSummaryByTeacherViewModel(New TuitionApplicant_SelectAnnualSummaryByTeacherViewModelCollection(), True)
            ' The model comes from its parameterless constructor, so the preview row starts with
            ' whatever values that constructor sets. In design mode the getters return
            ' placeholders instead.
            Dim m As New TuitionApplicant_SelectAnnualSummaryByTeacherModel()
            ' ItemModelBase is assigned directly rather than through ItemModel. The effect is the
            ' same, because the ItemModel setter only stores the value there.
            vm.ItemModelBase = m
            ' A new row is returned on every read, so two reads never share a row, a model or,
            ' outside design mode, a collection.
            Return vm
        End Get
    End Property

End Class

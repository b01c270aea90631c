' Exposes one row of a recipients list (a pupil, the pupil's two contacts, their e-mails, names
' and IDs) as bindable properties over a Diary_FindMessageRecipientsForPupilsModel. Each field
' gets a value property plus _Label, _Visible and _ToolTip companions, and some also get an
' _IsChecked flag. Getters return a design-mode placeholder first, then the model's value, then
' Nothing. Setters write through ChangePropertyValue, raise change notifications, and mark the
' model, the row and (for attached rows) the parent collection as modified before calling
' PropertyModified. The constructor must wire the parent collection before any setter runs on an
' attached row, because every setter then writes to ParentCollection.Modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' One instance stands for one row of a Diary_FindMessageRecipientsForPupilsViewModelCollection.
''' All of its per-field state lives in the model held in ItemModelBase, so two view models sharing
''' one model see each other's writes.
''' </summary>
Public Class Diary_FindMessageRecipientsForPupilsViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. Only the constructor assigns it, and only
    ''' outside design mode. Setters read it whenever Attached is True, and the two Parent*ViewModel
    ''' properties read it as well.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Diary_FindMessageRecipientsForPupilsViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Same storage as ItemModelBase. Swapping the model changes the backing data of every field
    ''' property at once, but this setter raises no change notification of its own.
    ''' </summary>
    Public Property ItemModel As Diary_FindMessageRecipientsForPupilsModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As Diary_FindMessageRecipientsForPupilsModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblPupil","Adult")>
    Public Property Adult As [Boolean]?
    Get
        ' In design mode a fixed False is returned before the model is touched, so a designer can
        ' render the field without any model loaded.
        If Bootstrapper.IsDesignMode = True Then
            Return False
        End If
        If Me.ItemModel Is Nothing = False Then
            ' A missing model yields Nothing.
            Return Me.ItemModel.Adult
        End If
        Return Nothing
    End Get
    Set(Value As [Boolean]?)
        ' With no model the assignment is dropped silently: no value is stored, no notification is
        ' raised and no modified flag is set.
        If Me.ItemModel Is Nothing Then
            Return
        End If
        ' The old value is captured before ChangePropertyValue writes. PropertyModified at the end
        ' therefore receives the value as it was before the assignment.
        Dim TempOriginalValue As [Boolean]? = Me.ItemModel.Adult
        ' GetValueOrDefault turns an incoming Nothing into False before it reaches
        ' ChangePropertyValue. For example, assigning Nothing to Adult hands False to the model
        ' property.
        If Me.ChangePropertyValue(Me.ItemModel.Adult, Value.GetValueOrDefault(), "Adult") Then
            ' Notifications are raised only when ChangePropertyValue reports True. _Visible is
            ' raised alongside the value because the visibility getters of other fields read their
            ' own current value.
            Me.RaisePropertyChanged("Adult")
            Me.RaisePropertyChanged("Adult_Visible")
        End If
        ' These three flags are set on every assignment that passes the model guard, even when
        ' ChangePropertyValue reported no change. Reassigning the current value still marks the
        ' row modified.
        Me.ItemModel.MarkAsModified()
        ' Only attached rows propagate the change to the collection. A row built with Attach False
        ' is not added to VmList and never sets the collection's Modified flag.
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        ' PropertyModified is called last, after the model and both modified flags are already
        ' updated. Handlers it reaches therefore see the new state and get the old value as an
        ' argument.
        Me.PropertyModified("Adult", TempOriginalValue, True)
    End Set
    End Property
    ''' <summary>
    ''' A user-defined caption wins over the default. When UserGetLabelDsc returns False, the
    ''' language string keyed "Adult" is used, with "Adult" as its fallback text.
    ''' </summary>
    Public ReadOnly Property Adult_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("Adult", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("Adult", "Adult")
        End If
        Return TempDsc
    End Get
    End Property
    ''' <summary>
    ''' Checked exactly when Adult holds a value. In design mode Adult returns False, which is a
    ''' value, so the box shows as checked.
    ''' </summary>
    Public Property Adult_IsChecked() As Boolean
    Get
        Return Not Me.Adult Is Nothing
    End Get
    Set(ByVal value As Boolean)
    Dim TempOriginalValue As Boolean = Not Me.Adult Is Nothing
    ' Checking leaves Adult as it is. Unchecking assigns Nothing through the Adult setter, so the
    ' full tracking sequence of that setter runs.
    If value = True Then
    Else
        Me.Adult = Nothing
    End If
    ' These two notifications and the PropertyModified call happen on every assignment, whether or
    ' not Adult was touched. TempOriginalValue records whether a value was present beforehand.
    Me.RaisePropertyChanged("Adult_IsChecked")
    Me.RaisePropertyChanged("Adult_Visible")
    Me.PropertyModified("Adult_IsChecked", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Adult_Visible() As Boolean
    Get
    ' The user-code hook decides visibility. Hide returns False, Show returns True, and any value
    ' not matched below falls to Case Else.
    Select Case Me.UserCodeCheckVisibility("Adult")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                Return True
            Else
                Return True
            End If
        ' Any visibility result other than the three listed values hides the field.
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Adult_ToolTip As String
        Get
        ' A user-defined tooltip is looked up under "Adult". An empty result, or Nothing (which
        ' VB's = treats as equal to ""), falls back to the fixed prompt.
        Dim TempToolTip As String = Me.UserDefinedToolTip("Adult")
        If TempToolTip = "" Then
            TempToolTip = "Enter Adult"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","Contact1ContactID")>
    Public Property Contact1ContactID As System.Nullable(Of System.Guid)
    Get
        ' Design mode returns a fixed placeholder Guid so bound controls have something to show.
        If Bootstrapper.IsDesignMode = True Then
            Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If Me.ItemModel Is Nothing = False Then
            ' The model's value is returned only when HasValue is True. Otherwise control falls
            ' through to the Return Nothing below, which yields an empty Nullable(Of Guid).
            If Me.ItemModel.Contact1ContactID.HasValue = True Then
                Return Me.ItemModel.Contact1ContactID
            End If
        End If
        Return Nothing
    End Get
    Set(Value As System.Nullable(Of System.Guid))
        ' Unlike the string setters, this setter has no Nothing guard. A Nothing value goes on to
        ' ChangePropertyValue, so the ID can be cleared here.
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As System.Nullable(Of System.Guid) = Me.ItemModel.Contact1ContactID
        ' The property name passed here matches the name used in RaisePropertyChanged and
        ' PropertyModified. Keep all three in step if the property is renamed.
        If Me.ChangePropertyValue(Me.ItemModel.Contact1ContactID, Value, "Contact1ContactID") Then
            Me.RaisePropertyChanged("Contact1ContactID")
            Me.RaisePropertyChanged("Contact1ContactID_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("Contact1ContactID", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact1ContactID_Label As String
    Get
        Dim TempDsc As String = ""
        ' The caption key is the property name. The fallback text "Contact 1Contact ID" is shown
        ' only when no user label exists and the language table has no entry for the key.
        If Me.UserGetLabelDsc("Contact1ContactID", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("Contact1ContactID", "Contact 1Contact ID")
        End If
        Return TempDsc
    End Get
    End Property
    Public Property Contact1ContactID_IsChecked() As Boolean
    Get
        ' True exactly when Contact1ContactID has a value. For example, a model with no
        ' Contact1ContactID makes this False.
        Return Not Me.Contact1ContactID Is Nothing
    End Get
    Set(ByVal value As Boolean)
    Dim TempOriginalValue As Boolean = Not Me.Contact1ContactID Is Nothing
    If value = True Then
        Me.Contact1ContactID = Nothing
    Else
        Me.Contact1ContactID = Nothing
    End If
    ' The checkbox raises its own notification and the value's _Visible notification, then reports
    ' through PropertyModified with the presence flag captured before the assignment.
    Me.RaisePropertyChanged("Contact1ContactID_IsChecked")
    Me.RaisePropertyChanged("Contact1ContactID_Visible")
    Me.PropertyModified("Contact1ContactID_IsChecked", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact1ContactID_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("Contact1ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            ' ShowNonBlank hides the field only in View mode and only when the ID is missing. For
            ' example, View with no ID returns False, View with an ID returns True, and Edit
            ' always returns True.
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                If Me.Contact1ContactID Is Nothing Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Contact1ContactID_ToolTip As String
        Get
        ' The tooltip key is "ContactID", not the property name. A single user tooltip stored
        ' under that key therefore also applies to Contact2ContactID.
        Dim TempToolTip As String = Me.UserDefinedToolTip("ContactID")
        If TempToolTip = "" Then
            TempToolTip = "Enter ContactID"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","Contact1Email",MaxLength:=100)>
    Public Property Contact1Email As String
    Get
        If Bootstrapper.IsDesignMode = True Then
            ' The design-mode placeholder text is shared by all three e-mail fields.
            Return "(Email Value)"
        End If
        If Me.ItemModel Is Nothing = False Then
            Return Me.ItemModel.Contact1Email
        End If
        Return Nothing
    End Get
    Set(Value As String)
        ' A Nothing assignment is ignored before the model check, so the old e-mail stays and no
        ' flag is set. To blank the field, assign "" instead.
        If Value Is Nothing Then
            Return
        End If
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As String = Me.ItemModel.Contact1Email
        ' A successful change raises both the value and the _Visible notifications.
        ' Contact1Email_Visible reads the e-mail in View mode, so a bound visibility must be
        ' re-read after the edit.
        If Me.ChangePropertyValue(Me.ItemModel.Contact1Email, Value, "Contact1Email") Then
            Me.RaisePropertyChanged("Contact1Email")
            Me.RaisePropertyChanged("Contact1Email_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("Contact1Email", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact1Email_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("Contact1Email", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("Contact1Email", "Contact 1Email")
        End If
        Return TempDsc
    End Get
    End Property
    Public ReadOnly Property Contact1Email_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("Contact1Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' VB's = treats Nothing and "" as equal. For example, in View mode both a missing
                ' model (the getter returns Nothing) and a Nothing e-mail hide the field.
                If Me.Contact1Email = "" Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Contact1Email_ToolTip As String
        Get
        ' The tooltip key "Email" is shared by Contact1Email, Contact2Email and PupilEmail, so one
        ' user tooltip covers all three.
        Dim TempToolTip As String = Me.UserDefinedToolTip("Email")
        If TempToolTip = "" Then
            TempToolTip = "Enter Email"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblRelationshipType","Contact1RelationshipType",MaxLength:=50)>
    Public Property Contact1RelationshipType As String
    Get
        If Bootstrapper.IsDesignMode = True Then
            ' In design mode this returns the placeholder "(RelationshipTypeDsc Value)", whose
            ' text does not match the property name.
            Return "(RelationshipTypeDsc Value)"
        End If
        If Me.ItemModel Is Nothing = False Then
            Return Me.ItemModel.Contact1RelationshipType
        End If
        Return Nothing
    End Get
    Set(Value As String)
        ' As with the other strings, Nothing is rejected before the model is checked, so this
        ' field cannot be set to Nothing through the property.
        If Value Is Nothing Then
            Return
        End If
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As String = Me.ItemModel.Contact1RelationshipType
        If Me.ChangePropertyValue(Me.ItemModel.Contact1RelationshipType, Value, "Contact1RelationshipType") Then
            Me.RaisePropertyChanged("Contact1RelationshipType")
            Me.RaisePropertyChanged("Contact1RelationshipType_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("Contact1RelationshipType", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact1RelationshipType_Label As String
    Get
        Dim TempDsc As String = ""
        ' The caption key is the property name. The fallback text "Contact 1Relationship Type"
        ' keeps the digit joined to the following word.
        If Me.UserGetLabelDsc("Contact1RelationshipType", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
        End If
        Return TempDsc
    End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("Contact1RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' In View mode with ShowNonBlank, an empty or Nothing relationship type hides the
                ' field. In any other view mode it shows.
                If Me.Contact1RelationshipType = "" Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_ToolTip As String
        Get
        ' The user tooltip is looked up under "RelationshipTypeDsc", and the default prompt names
        ' that key rather than the property.
        Dim TempToolTip As String = Me.UserDefinedToolTip("RelationshipTypeDsc")
        If TempToolTip = "" Then
            TempToolTip = "Enter RelationshipTypeDsc"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","Contact1ZendevioID")>
    Public Property Contact1ZendevioID As System.Nullable(Of System.Guid)
    Get
        If Bootstrapper.IsDesignMode = True Then
            ' Design mode returns the placeholder Guid before any model access, so the HasValue
            ' check below never runs in the designer.
            Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If Me.ItemModel Is Nothing = False Then
            If Me.ItemModel.Contact1ZendevioID.HasValue = True Then
                Return Me.ItemModel.Contact1ZendevioID
            End If
        End If
        Return Nothing
    End Get
    Set(Value As System.Nullable(Of System.Guid))
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As System.Nullable(Of System.Guid) = Me.ItemModel.Contact1ZendevioID
        ' ChangePropertyValue receives the nullable value unchanged, so Nothing and a Guid both
        ' reach the model.
        If Me.ChangePropertyValue(Me.ItemModel.Contact1ZendevioID, Value, "Contact1ZendevioID") Then
            Me.RaisePropertyChanged("Contact1ZendevioID")
            Me.RaisePropertyChanged("Contact1ZendevioID_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("Contact1ZendevioID", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact1ZendevioID_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("Contact1ZendevioID", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("Contact1ZendevioID", "Contact 1Zendevio ID")
        End If
        Return TempDsc
    End Get
    End Property
    Public Property Contact1ZendevioID_IsChecked() As Boolean
    Get
        ' The box reflects only whether a Zendevio ID is present, not which ID it is.
        Return Not Me.Contact1ZendevioID Is Nothing
    End Get
    Set(ByVal value As Boolean)
    Dim TempOriginalValue As Boolean = Not Me.Contact1ZendevioID Is Nothing
    If value = True Then
        Me.Contact1ZendevioID = Nothing
    Else
        Me.Contact1ZendevioID = Nothing
    End If
    ' The notifications below are raised after the assignment's own notifications, so a listener
    ' sees the value change first and the checkbox change second.
    Me.RaisePropertyChanged("Contact1ZendevioID_IsChecked")
    Me.RaisePropertyChanged("Contact1ZendevioID_Visible")
    Me.PropertyModified("Contact1ZendevioID_IsChecked", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact1ZendevioID_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("Contact1ZendevioID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' Is Nothing on a Nullable(Of Guid) tests for a missing value. View mode with no
                ' ID hides the field, and every other case under ShowNonBlank shows it.
                If Me.Contact1ZendevioID Is Nothing Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Contact1ZendevioID_ToolTip As String
        Get
        ' This uses the same "ZendevioContactID" key as Contact2ZendevioID and PupilZendevioID, so
        ' one user tooltip covers all three.
        Dim TempToolTip As String = Me.UserDefinedToolTip("ZendevioContactID")
        If TempToolTip = "" Then
            TempToolTip = "Enter ZendevioContactID"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","Contact2ContactID")>
    Public Property Contact2ContactID As System.Nullable(Of System.Guid)
    Get
        If Bootstrapper.IsDesignMode = True Then
            Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If Me.ItemModel Is Nothing = False Then
            ' Same fall-through as Contact1ContactID: a model without Contact2ContactID leads to
            ' Return Nothing.
            If Me.ItemModel.Contact2ContactID.HasValue = True Then
                Return Me.ItemModel.Contact2ContactID
            End If
        End If
        Return Nothing
    End Get
    Set(Value As System.Nullable(Of System.Guid))
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As System.Nullable(Of System.Guid) = Me.ItemModel.Contact2ContactID
        ' The second contact's ID is tracked independently of the first. Changing one raises no
        ' notification for the other.
        If Me.ChangePropertyValue(Me.ItemModel.Contact2ContactID, Value, "Contact2ContactID") Then
            Me.RaisePropertyChanged("Contact2ContactID")
            Me.RaisePropertyChanged("Contact2ContactID_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("Contact2ContactID", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact2ContactID_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("Contact2ContactID", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("Contact2ContactID", "Contact 2Contact ID")
        End If
        Return TempDsc
    End Get
    End Property
    Public Property Contact2ContactID_IsChecked() As Boolean
    Get
        ' Checked exactly when Contact2ContactID has a value. It goes back to False once the ID is
        ' cleared through the value setter.
        Return Not Me.Contact2ContactID Is Nothing
    End Get
    Set(ByVal value As Boolean)
    Dim TempOriginalValue As Boolean = Not Me.Contact2ContactID Is Nothing
    If value = True Then
        Me.Contact2ContactID = Nothing
    Else
        Me.Contact2ContactID = Nothing
    End If
    Me.RaisePropertyChanged("Contact2ContactID_IsChecked")
    Me.RaisePropertyChanged("Contact2ContactID_Visible")
    Me.PropertyModified("Contact2ContactID_IsChecked", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact2ContactID_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("Contact2ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' View mode hides the second contact's ID when it is missing. Edit mode keeps it
                ' visible so it can be entered.
                If Me.Contact2ContactID Is Nothing Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Contact2ContactID_ToolTip As String
        Get
        ' This shares the "ContactID" tooltip key with Contact1ContactID, so the two ID fields
        ' always show the same tooltip text.
        Dim TempToolTip As String = Me.UserDefinedToolTip("ContactID")
        If TempToolTip = "" Then
            TempToolTip = "Enter ContactID"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","Contact2Email",MaxLength:=100)>
    Public Property Contact2Email As String
    Get
        If Bootstrapper.IsDesignMode = True Then
            Return "(Email Value)"
        End If
        If Me.ItemModel Is Nothing = False Then
            Return Me.ItemModel.Contact2Email
        End If
        Return Nothing
    End Get
    Set(Value As String)
        ' A Nothing assignment to the second contact's e-mail returns here without marking
        ' anything modified.
        If Value Is Nothing Then
            Return
        End If
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As String = Me.ItemModel.Contact2Email
        If Me.ChangePropertyValue(Me.ItemModel.Contact2Email, Value, "Contact2Email") Then
            Me.RaisePropertyChanged("Contact2Email")
            Me.RaisePropertyChanged("Contact2Email_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("Contact2Email", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact2Email_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("Contact2Email", TempDsc) = False Then
            ' The default caption is "Contact 2Email" when neither a user label nor a language
            ' entry exists for "Contact2Email".
            TempDsc = XperiosLanguage.GetLanguageString("Contact2Email", "Contact 2Email")
        End If
        Return TempDsc
    End Get
    End Property
    Public ReadOnly Property Contact2Email_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("Contact2Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' For example, in View mode with ShowNonBlank, a Contact2Email of "" returns False
                ' and "x@y" returns True.
                If Me.Contact2Email = "" Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Contact2Email_ToolTip As String
        Get
        ' This uses the shared "Email" tooltip key, as the other two e-mail fields do.
        Dim TempToolTip As String = Me.UserDefinedToolTip("Email")
        If TempToolTip = "" Then
            TempToolTip = "Enter Email"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblPupil","Contact2IncludeInCorrespondence")>
    Public Property Contact2IncludeInCorrespondence As [Boolean]?
    Get
        If Bootstrapper.IsDesignMode = True Then
            ' The design-mode value is a fixed False, which also makes the _IsChecked companion
            ' read as checked in the designer.
            Return False
        End If
        If Me.ItemModel Is Nothing = False Then
            Return Me.ItemModel.Contact2IncludeInCorrespondence
        End If
        Return Nothing
    End Get
    Set(Value As [Boolean]?)
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As [Boolean]? = Me.ItemModel.Contact2IncludeInCorrespondence
        ' As in Adult, GetValueOrDefault passes an incoming Nothing on as False.
        If Me.ChangePropertyValue(Me.ItemModel.Contact2IncludeInCorrespondence, Value.GetValueOrDefault(), "Contact2IncludeInCorrespondence") Then
            Me.RaisePropertyChanged("Contact2IncludeInCorrespondence")
            Me.RaisePropertyChanged("Contact2IncludeInCorrespondence_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        ' The row's Modified flag is set even when the flag did not change value.
        Me.Modified = True
        Me.PropertyModified("Contact2IncludeInCorrespondence", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact2IncludeInCorrespondence_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("Contact2IncludeInCorrespondence", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
        End If
        Return TempDsc
    End Get
    End Property
    Public Property Contact2IncludeInCorrespondence_IsChecked() As Boolean
    Get
        ' True whenever the model holds either True or False. It is False only when the value is
        ' Nothing.
        Return Not Me.Contact2IncludeInCorrespondence Is Nothing
    End Get
    Set(ByVal value As Boolean)
    Dim TempOriginalValue As Boolean = Not Me.Contact2IncludeInCorrespondence Is Nothing
    ' Checking changes nothing. Unchecking assigns Nothing through the property setter, which then
    ' runs its tracking sequence.
    If value = True Then
    Else
        Me.Contact2IncludeInCorrespondence = Nothing
    End If
    Me.RaisePropertyChanged("Contact2IncludeInCorrespondence_IsChecked")
    Me.RaisePropertyChanged("Contact2IncludeInCorrespondence_Visible")
    Me.PropertyModified("Contact2IncludeInCorrespondence_IsChecked", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact2IncludeInCorrespondence_Visible() As Boolean
    Get
    ' The hook's result decides visibility, and any unlisted result hides the field through Case
    ' Else.
    Select Case Me.UserCodeCheckVisibility("Contact2IncludeInCorrespondence")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Contact2IncludeInCorrespondence_ToolTip As String
        Get
        ' Unlike the contact ID and e-mail fields, this tooltip key is the property name itself,
        ' so it is not shared.
        Dim TempToolTip As String = Me.UserDefinedToolTip("Contact2IncludeInCorrespondence")
        If TempToolTip = "" Then
            TempToolTip = "Enter Contact2IncludeInCorrespondence"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","Contact2ZendevioID")>
    Public Property Contact2ZendevioID As System.Nullable(Of System.Guid)
    Get
        If Bootstrapper.IsDesignMode = True Then
            Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If Me.ItemModel Is Nothing = False Then
            ' The second contact's Zendevio ID is returned only when present. Otherwise the getter
            ' returns an empty nullable.
            If Me.ItemModel.Contact2ZendevioID.HasValue = True Then
                Return Me.ItemModel.Contact2ZendevioID
            End If
        End If
        Return Nothing
    End Get
    Set(Value As System.Nullable(Of System.Guid))
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As System.Nullable(Of System.Guid) = Me.ItemModel.Contact2ZendevioID
        ' The value is handed on as given, so assigning Nothing clears it, unlike the string
        ' fields.
        If Me.ChangePropertyValue(Me.ItemModel.Contact2ZendevioID, Value, "Contact2ZendevioID") Then
            Me.RaisePropertyChanged("Contact2ZendevioID")
            Me.RaisePropertyChanged("Contact2ZendevioID_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("Contact2ZendevioID", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact2ZendevioID_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("Contact2ZendevioID", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("Contact2ZendevioID", "Contact 2Zendevio ID")
        End If
        Return TempDsc
    End Get
    End Property
    Public Property Contact2ZendevioID_IsChecked() As Boolean
    Get
        ' Checked exactly when the second contact has a Zendevio ID.
        Return Not Me.Contact2ZendevioID Is Nothing
    End Get
    Set(ByVal value As Boolean)
    Dim TempOriginalValue As Boolean = Not Me.Contact2ZendevioID Is Nothing
    If value = True Then
        Me.Contact2ZendevioID = Nothing
    Else
        Me.Contact2ZendevioID = Nothing
    End If
    Me.RaisePropertyChanged("Contact2ZendevioID_IsChecked")
    Me.RaisePropertyChanged("Contact2ZendevioID_Visible")
    Me.PropertyModified("Contact2ZendevioID_IsChecked", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property Contact2ZendevioID_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("Contact2ZendevioID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' View mode hides the field when the ID is missing.
                If Me.Contact2ZendevioID Is Nothing Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property Contact2ZendevioID_ToolTip As String
        Get
        ' The default prompt names the shared key, not this property.
        Dim TempToolTip As String = Me.UserDefinedToolTip("ZendevioContactID")
        If TempToolTip = "" Then
            TempToolTip = "Enter ZendevioContactID"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","FirstName",MaxLength:=30)>
    Public Property FirstName As String
    Get
        If Bootstrapper.IsDesignMode = True Then
            ' In design mode the placeholder "(FirstName Value)" is shown without reading any
            ' model.
            Return "(FirstName Value)"
        End If
        If Me.ItemModel Is Nothing = False Then
            Return Me.ItemModel.FirstName
        End If
        Return Nothing
    End Get
    Set(Value As String)
        ' The 30-character limit appears only in the attribute. This setter stores any non-Nothing
        ' string it receives.
        If Value Is Nothing Then
            Return
        End If
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As String = Me.ItemModel.FirstName
        ' A successful change raises FirstName_Visible too, since in View mode its result depends
        ' on whether the name is blank.
        If Me.ChangePropertyValue(Me.ItemModel.FirstName, Value, "FirstName") Then
            Me.RaisePropertyChanged("FirstName")
            Me.RaisePropertyChanged("FirstName_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("FirstName", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property FirstName_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("FirstName", TempDsc) = False Then
            ' The fallback caption is "First Name", used only when neither a user label nor a
            ' language entry is found.
            TempDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End If
        Return TempDsc
    End Get
    End Property
    Public ReadOnly Property FirstName_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' A Nothing or "" first name hides the field in View mode under ShowNonBlank.
                If Me.FirstName = "" Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip As String
        Get
        ' The tooltip key matches the property name, so the user tooltip here is specific to this
        ' field.
        Dim TempToolTip As String = Me.UserDefinedToolTip("FirstName")
        If TempToolTip = "" Then
            TempToolTip = "Enter FirstName"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","LastName",MaxLength:=30)>
    Public Property LastName As String
    Get
        If Bootstrapper.IsDesignMode = True Then
            ' In design mode the placeholder "(LastName Value)" is returned before the model is
            ' read.
            Return "(LastName Value)"
        End If
        If Me.ItemModel Is Nothing = False Then
            Return Me.ItemModel.LastName
        End If
        Return Nothing
    End Get
    Set(Value As String)
        ' A Nothing last name is ignored, so assign "" to blank it.
        If Value Is Nothing Then
            Return
        End If
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As String = Me.ItemModel.LastName
        ' The same capture, change, notify and mark sequence as FirstName applies. Both names are
        ' tracked separately in PropertyModified.
        If Me.ChangePropertyValue(Me.ItemModel.LastName, Value, "LastName") Then
            Me.RaisePropertyChanged("LastName")
            Me.RaisePropertyChanged("LastName_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("LastName", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property LastName_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("LastName", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End If
        Return TempDsc
    End Get
    End Property
    Public ReadOnly Property LastName_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' A Nothing or "" last name hides the field in View mode. Edit mode shows it
                ' regardless.
                If Me.LastName = "" Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property LastName_ToolTip As String
        Get
        ' The user tooltip for LastName is keyed by the property name.
        Dim TempToolTip As String = Me.UserDefinedToolTip("LastName")
        If TempToolTip = "" Then
            TempToolTip = "Enter LastName"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","PupilEmail",MaxLength:=100)>
    Public Property PupilEmail As String
    Get
        If Bootstrapper.IsDesignMode = True Then
            Return "(Email Value)"
        End If
        If Me.ItemModel Is Nothing = False Then
            Return Me.ItemModel.PupilEmail
        End If
        Return Nothing
    End Get
    Set(Value As String)
        ' A Nothing pupil e-mail is dropped before the model check.
        If Value Is Nothing Then
            Return
        End If
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As String = Me.ItemModel.PupilEmail
        ' A successful change also re-raises PupilEmail_Visible, whose View-mode result reads this
        ' value.
        If Me.ChangePropertyValue(Me.ItemModel.PupilEmail, Value, "PupilEmail") Then
            Me.RaisePropertyChanged("PupilEmail")
            Me.RaisePropertyChanged("PupilEmail_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("PupilEmail", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property PupilEmail_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("PupilEmail", TempDsc) = False Then
            ' The fallback caption is "Pupil Email" when neither a user label nor a language entry
            ' exists.
            TempDsc = XperiosLanguage.GetLanguageString("PupilEmail", "Pupil Email")
        End If
        Return TempDsc
    End Get
    End Property
    Public ReadOnly Property PupilEmail_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("PupilEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' A blank or Nothing pupil e-mail hides the field in View mode under ShowNonBlank.
                If Me.PupilEmail = "" Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property PupilEmail_ToolTip As String
        Get
        ' The pupil's e-mail shares the "Email" tooltip key with both contacts' e-mail fields.
        Dim TempToolTip As String = Me.UserDefinedToolTip("Email")
        If TempToolTip = "" Then
            TempToolTip = "Enter Email"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblPupil","PupilID")>
    Public Property PupilID As System.Nullable(Of System.Guid)
    Get
        If Bootstrapper.IsDesignMode = True Then
            ' Design mode returns the placeholder Guid so a designer can bind the ID without a
            ' model.
            Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If Me.ItemModel Is Nothing = False Then
            ' The pupil ID is returned only when present. A model without it falls through to
            ' Return Nothing.
            If Me.ItemModel.PupilID.HasValue = True Then
                Return Me.ItemModel.PupilID
            End If
        End If
        Return Nothing
    End Get
    Set(Value As System.Nullable(Of System.Guid))
        ' With no model the assignment is lost silently, and no notification is raised.
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As System.Nullable(Of System.Guid) = Me.ItemModel.PupilID
        ' The property name "PupilID" is used both for change detection and for the notifications
        ' below.
        If Me.ChangePropertyValue(Me.ItemModel.PupilID, Value, "PupilID") Then
            Me.RaisePropertyChanged("PupilID")
            Me.RaisePropertyChanged("PupilID_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("PupilID", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property PupilID_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("PupilID", TempDsc) = False Then
            ' The fallback caption is "Pupil ID".
            TempDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End If
        Return TempDsc
    End Get
    End Property
    Public Property PupilID_IsChecked() As Boolean
    Get
        ' Checked exactly when PupilID has a value.
        Return Not Me.PupilID Is Nothing
    End Get
    Set(ByVal value As Boolean)
    Dim TempOriginalValue As Boolean = Not Me.PupilID Is Nothing
    If value = True Then
        Me.PupilID = Nothing
    Else
        Me.PupilID = Nothing
    End If
    ' The checkbox notification and PropertyModified follow the assignment of PupilID.
    ' TempOriginalValue records whether an ID was present beforehand.
    Me.RaisePropertyChanged("PupilID_IsChecked")
    Me.RaisePropertyChanged("PupilID_Visible")
    Me.PropertyModified("PupilID_IsChecked", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property PupilID_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' In View mode a missing pupil ID hides the field.
                If Me.PupilID Is Nothing Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip As String
        Get
        ' The user tooltip for PupilID is keyed by the property name.
        Dim TempToolTip As String = Me.UserDefinedToolTip("PupilID")
        If TempToolTip = "" Then
            TempToolTip = "Enter PupilID"
        End If
        Return TempToolTip

        End Get
    End Property



    <VSEditor("tblContact","PupilZendevioID")>
    Public Property PupilZendevioID As System.Nullable(Of System.Guid)
    Get
        If Bootstrapper.IsDesignMode = True Then
            ' Design mode returns the placeholder Guid before any model access.
            Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If Me.ItemModel Is Nothing = False Then
            ' The pupil's Zendevio ID is returned only when HasValue is True.
            If Me.ItemModel.PupilZendevioID.HasValue = True Then
                Return Me.ItemModel.PupilZendevioID
            End If
        End If
        Return Nothing
    End Get
    Set(Value As System.Nullable(Of System.Guid))
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As System.Nullable(Of System.Guid) = Me.ItemModel.PupilZendevioID
        ' The same tracking sequence applies to PupilZendevioID: capture the prior value, change
        ' it, raise both notifications, then mark everything modified.
        If Me.ChangePropertyValue(Me.ItemModel.PupilZendevioID, Value, "PupilZendevioID") Then
            Me.RaisePropertyChanged("PupilZendevioID")
            Me.RaisePropertyChanged("PupilZendevioID_Visible")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        Me.PropertyModified("PupilZendevioID", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property PupilZendevioID_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("PupilZendevioID", TempDsc) = False Then
            TempDsc = XperiosLanguage.GetLanguageString("PupilZendevioID", "Pupil Zendevio ID")
        End If
        Return TempDsc
    End Get
    End Property
    Public Property PupilZendevioID_IsChecked() As Boolean
    Get
        ' Checked exactly when the pupil's Zendevio ID is present.
        Return Not Me.PupilZendevioID Is Nothing
    End Get
    Set(ByVal value As Boolean)
    Dim TempOriginalValue As Boolean = Not Me.PupilZendevioID Is Nothing
    If value = True Then
        Me.PupilZendevioID = Nothing
    Else
        Me.PupilZendevioID = Nothing
    End If
    ' As with the other checkboxes, these notifications and PropertyModified run on every
    ' assignment, changed or not.
    Me.RaisePropertyChanged("PupilZendevioID_IsChecked")
    Me.RaisePropertyChanged("PupilZendevioID_Visible")
    Me.PropertyModified("PupilZendevioID_IsChecked", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property PupilZendevioID_Visible() As Boolean
    Get
    Select Case Me.UserCodeCheckVisibility("PupilZendevioID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' View mode with no pupil Zendevio ID hides the field. Every other case under
                ' ShowNonBlank shows it.
                If Me.PupilZendevioID Is Nothing Then
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property PupilZendevioID_ToolTip As String
        Get
        Dim TempToolTip As String = Me.UserDefinedToolTip("ZendevioContactID")
        If TempToolTip = "" Then
            ' The default prompt names the shared key, not PupilZendevioID.
            TempToolTip = "Enter ZendevioContactID"
        End If
        Return TempToolTip

        End Get
    End Property



    ''' <summary>
    ''' The value is stored in the model's Owner field, not in a field of its own name. It is a
    ''' non-nullable Guid, so it always has a value.
    ''' </summary>
    <VSEditor("tblDiary","TuitionApplicant")>
    Public Property TuitionApplicant As Guid
    Get
        If Bootstrapper.IsDesignMode = True Then
            Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If Me.ItemModel Is Nothing = False Then
            ' The getter reads the model's Owner and returns it under the name TuitionApplicant.
            Return Me.ItemModel.Owner
        End If
        ' Return Nothing in a property typed Guid yields the type's default value, not a null.
        Return Nothing
    End Get
    Set(Value As Guid)
        If Me.ItemModel Is Nothing Then
            Return
        End If
        Dim TempOriginalValue As Guid = Me.ItemModel.Owner
        ' The change is made on Owner but reported under "TuitionApplicant". Only the value
        ' notification is raised, because TuitionApplicant_Visible does not read the value.
        If Me.ChangePropertyValue(Me.ItemModel.Owner, Value, "TuitionApplicant") Then
            Me.RaisePropertyChanged("TuitionApplicant")
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached = True Then
            Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        ' PropertyModified uses the view-model name "TuitionApplicant", not the model field name.
        Me.PropertyModified("TuitionApplicant", TempOriginalValue, True)
    End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label As String
    Get
        Dim TempDsc As String = ""
        If Me.UserGetLabelDsc("TuitionApplicant", TempDsc) = False Then
            ' The fallback caption is "Tuition Applicant".
            TempDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
        End If
        Return TempDsc
    End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Visible() As Boolean
    Get
    ' Visibility comes from the user-code hook. Any result other than the three listed values
    ' hides the field.
    Select Case Me.UserCodeCheckVisibility("TuitionApplicant")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
            Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
            Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonBlank
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                Return True
            Else
                Return True
            End If
        Case Else
            Return False
    End Select
    End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
        ' The tooltip key is "Owner", the model field behind this property, rather than the
        ' property name.
        Dim TempToolTip As String = Me.UserDefinedToolTip("Owner")
        If TempToolTip = "" Then
            TempToolTip = "Enter Owner"
        End If
        Return TempToolTip

        End Get
    End Property


    
    ''' <summary>
    ''' Forwards to the parent collection's updateable view model and returns Nothing when the row
    ''' has no parent collection, for example a row created in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing = True Then
                Return Nothing
            End If
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Forwards to the parent collection's container view model, returning Nothing when there is no
    ''' parent collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing = True Then
                Return Nothing
            End If
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property
    Public Sub New(ParentCollection As Diary_FindMessageRecipientsForPupilsViewModelCollection, Attach As Boolean)
        MyBase.New
        ' In design mode no parent is linked and nothing is added to a list, so ParentCollection
        ' stays unassigned by this constructor.
        If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Attached = Attach
            ' Only attached rows are added to the collection's VmList. The same Attached flag
            ' later decides whether setters flag the collection modified.
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so both see the
        ' parent link and the type description already in place.
        Me.ItemTypeDsc = "Diary_FindMessageRecipientsForPupilss"
        InitialiseViewModel
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Builds an instance for designers, with a fresh collection and an empty model.
    ''' </summary>
    Public Shared ReadOnly Property Diary_FindMessageRecipientsForPupilsViewModel_DesignMode() As Diary_FindMessageRecipientsForPupilsViewModel
        Get
        Dim NewViewModel As New Diary_FindMessageRecipientsForPupilsViewModel(New Diary_FindMessageRecipientsForPupilsViewModelCollection(), True)
        Dim NewModel As New Diary_FindMessageRecipientsForPupilsModel
        ' The empty model is assigned after construction, so the setters' model guard passes. In
        ' design mode the getters still return their placeholders before reading it.
        NewViewModel.ItemModelBase =  NewModel
        Return NewViewModel
        End Get
    End Property
End Class

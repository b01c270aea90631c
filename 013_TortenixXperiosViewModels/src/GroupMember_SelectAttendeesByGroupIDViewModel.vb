' Presents one attendee row of a group as a bindable view model over a
' GroupMember_SelectAttendeesByGroupIDModel held in ItemModel. Each of its 29 data fields gets a
' value property plus _Label, _Visible and _ToolTip companions; nullable fields add an _IsChecked
' switch, and the two dates add a _Formatted string. Every setter writes through
' ChangePropertyValue, raises change notifications, then marks the model, the row and, when
' attached, the parent collection as modified before reporting the edit to PropertyModified.
' Labels, tooltips, formatting and visibility each ask a user hook first and fall back to built-in
' text or rules. The constructor links the row to its collection, and RefreshVisibility re-raises
' every visibility name when outside state changes.
Imports Tortenix.Xperios.Core
Imports System.Threading
Imports System.ComponentModel
Imports Tortenix.Xperios.Models


''' <summary>
''' The base class supplies ItemModelBase, ParentListCollection, Attached, Modified, ViewMode,
''' ItemTypeDsc and the User* hooks. This class only narrows the model and collection to their
''' concrete types and adds one group of members per field. The groups are alike, so a change to the
''' pattern (for example the bookkeeping order in a setter) usually has to be made in all 29 of
''' them.
''' </summary>
Public Class GroupMember_SelectAttendeesByGroupIDViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Returns the base ParentListCollection as the concrete collection type. The constructor sets
    ''' it only outside design mode, so in the designer it stays at whatever the base holds. Setters
    ''' reach it only behind the Attached check, and RootViewModel checks it for Nothing before use.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As GroupMember_SelectAttendeesByGroupIDViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Typed view over ItemModelBase. Every data getter and setter tests it for Nothing first, so a
    ''' row that has no model reads as Nothing or False and silently ignores writes instead of
    ''' throwing.
    ''' </summary>
    Public Property ItemModel As GroupMember_SelectAttendeesByGroupIDModel
        Get
            Return ItemModelBase
        End Get
        Set(value As GroupMember_SelectAttendeesByGroupIDModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean field. In design mode and when there is no model, the getter returns False, so a
    ''' caller cannot tell those cases from a stored False.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public Property Adult As Boolean
        Get
            ' The design-mode check comes before any model access, because in the designer the
            ' constructor skips linking the row to a collection and there may be no model to read.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Adult
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified below receives the
                ' value as it was before this assignment.
                Dim oldValue = ItemModel.Adult
                ' The Boolean from ChangePropertyValue gates only the Adult notification.
                ' Adult_Visible never depends on the value, so it is not raised here.
                If ChangePropertyValue(ItemModel.Adult, value, NameOf(Adult)) Then
                    Call RaisePropertyChanged(NameOf(Adult))
                End If
                ' These four steps run whether or not ChangePropertyValue reported a change.
                ' Assigning the value the field already holds still marks the model, the row and
                ' an attached collection as modified, and still calls PropertyModified.
                Call ItemModel.MarkAsModified()
                ' A row built with Attach False is not in the collection's VmList, so its edits do
                ' not flag the collection. In design mode Attached is never set by the
                ' constructor, and ParentCollection is not touched.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Adult), oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label override comes first: when UserGetLabelDsc returns True, whatever it left in str
    ''' is the label. Otherwise GetLanguageString is asked with the bare property name as the key
    ''' and the spaced English text as the second argument.
    ''' </summary>
    Public ReadOnly Property Adult_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Adult), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Adult), "Adult")
            Else
                Return str
            End If
        End Get
    End Property
    ''' <summary>
    ''' Result table: Hide gives False, Show gives True, Notspecified gives True in every ViewMode,
    ''' and any other enum value gives False. Unlike most fields here, an Adult value of False does
    ''' not hide the field.
    ''' </summary>
    Public ReadOnly Property Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Adult))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Adult_ToolTip As String
        Get
            ' The tooltip hook is keyed by "Adult". The language lookup below uses the different
            ' key "Adult_ToolTip", so custom and translated tooltips are stored under separate
            ' names.
            Dim str As String = UserDefinedToolTip(NameOf(Adult))
            ' In VB the = comparison treats a Nothing string as equal to "", so both an empty and
            ' a Nothing result from UserDefinedToolTip fall through to the language lookup.
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Adult_ToolTip), $"Enter Adult")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field backed by ItemModel.Contact1ContactID. Unlike the string fields, its
    ''' setter has no Nothing guard, so assigning Nothing clears the stored value.
    ''' </summary>
    <VSEditor("tblContact", "Contact1ContactID")>
    Public Property Contact1ContactID As Nullable(Of Guid)
        Get
            ' Returns a fixed design-time Guid without reading ItemModel. Design-time bindings
            ' therefore see a value, and Contact1ContactID_Visible treats the field as filled.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Unwraps and rewraps the nullable: a model value with HasValue comes back as
                    ' that Guid, and one without comes back as Nothing, which VB turns into an
                    ' empty Nullable(Of Guid).
                    If ItemModel.Contact1ContactID.HasValue Then
                        Return ItemModel.Contact1ContactID.Value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Nullable(Of Guid))
            ' With no ItemModel the whole assignment is dropped: no notification, no Modified flag
            ' and no PropertyModified call.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact1ContactID
                If ChangePropertyValue(ItemModel.Contact1ContactID, value, NameOf(Contact1ContactID)) Then
                    Call RaisePropertyChanged(NameOf(Contact1ContactID))
                    ' Raised together with the value because, in Normal mode with no user
                    ' override, Contact1ContactID_Visible is False exactly when the value is
                    ' Nothing. Clearing the ID therefore has to make a bound control re-read its
                    ' visibility.
                    Call RaisePropertyChanged(NameOf(Contact1ContactID_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified gets the name, the value captured before the change and True.
                ' It runs after the Modified flags are set, so anything it triggers already sees
                ' the row as modified.
                PropertyModified(NameOf(Contact1ContactID), oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same lookup order as the other labels: UserGetLabelDsc first, then GetLanguageString keyed
    ''' "Contact1ContactID" with the text "Contact 1 Contact ID".
    ''' </summary>
    Public ReadOnly Property Contact1ContactID_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact1ContactID), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1ContactID), "Contact 1 Contact ID")
            Else
                Return str
            End If
        End Get
    End Property
    ''' <summary>
    ''' A derived switch: it has no storage of its own and reads through the Contact1ContactID
    ''' getter, so in design mode it reports True because of the fixed design-time Guid.
    ''' </summary>
    Public Property Contact1ContactID_IsChecked As Boolean
        Get
            Return Contact1ContactID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Contact1ContactID.HasValue
            If value = False Then
                Contact1ContactID = Nothing
            Else
                Contact1ContactID = Nothing
            End If
            ' Raised here as well as inside the Contact1ContactID setter, so the checkbox and
            ' visibility bindings update even when that setter did nothing because there is no
            ' model.
            RaisePropertyChanged(NameOf(Contact1ContactID_IsChecked))
            RaisePropertyChanged(NameOf(Contact1ContactID_Visible))
            ' Recorded under the _IsChecked name, with the HasValue state from before the
            ' assignment as the old value. This is separate from the Contact1ContactID entry that
            ' the nested setter records when a model is present.
            PropertyModified(NameOf(Contact1ContactID_IsChecked), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility resolves in order: a user verdict of Hide or Show wins; if none is given, Normal
    ''' mode hides an empty value and any other ViewMode shows the field.
    ''' </summary>
    Public ReadOnly Property Contact1ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    ' Trace: with Notspecified, ViewMode Normal and Contact1ContactID Nothing, the
                    ' next line returns False. With the same empty value in any other ViewMode,
                    ' the Else branch returns True, so the empty field can still be seen there.
                    If Vmode = ViewModeEnum.Normal Then
                        ' For a Nullable, Is Nothing is True when HasValue is False, so this tests
                        ' for an empty ID and not for a default Guid.
                        If Contact1ContactID Is Nothing Then Return False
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
            ' The tooltip hook key "ContactID" is also used by Contact2ContactID_ToolTip, so one
            ' custom tooltip applies to both contact ID fields.
            Dim str As String = UserDefinedToolTip("ContactID")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1ContactID_ToolTip), $"Enter Contact 1 Contact ID")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field backed by ItemModel.Contact1Email. The MaxLength argument on the attribute is
    ''' not checked anywhere in this setter.
    ''' </summary>
    <VSEditor("tblContact", "Contact1Email", MaxLength:=100)>
    Public Property Contact1Email As String
        Get
            ' The design-time text is returned as is, so Contact1Email_Visible sees a non-empty
            ' value in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact1Email
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' A Nothing from a binding is ignored before any bookkeeping, so it neither clears the
            ' field nor marks anything modified. An empty string does pass and is stored, which in
            ' Normal mode hides the field.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact1Email
                If ChangePropertyValue(ItemModel.Contact1Email, value, NameOf(Contact1Email)) Then
                    Call RaisePropertyChanged(NameOf(Contact1Email))
                    ' Contact1Email_Visible is raised because it compares this value with "" in
                    ' Normal mode. Trace: changing "a@b" to "" makes the getter return False, and
                    ' without this raise a bound control would keep showing.
                    Call RaisePropertyChanged(NameOf(Contact1Email_Visible))
                End If
                ' The row-level bookkeeping runs for every non-Nothing assignment that reaches
                ' this point, changed or not.
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Contact1Email), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact1Email_Label As String
        Get
            Dim str As String = ""
            ' The label key is the property name "Contact1Email", while the tooltip uses the
            ' shared key "Email". Overrides for the two are therefore looked up under different
            ' names.
            If UserGetLabelDsc(NameOf(Contact1Email), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1Email), "Contact 1 Email")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' VB string = treats Nothing as "", so a model value of Nothing hides the
                        ' field here just as an empty string does.
                        If Contact1Email = "" Then Return False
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
            ' The key "Email" is shared with the Contact2Email, Email and PupilEmail tooltips, so
            ' a custom tooltip set for it shows on all four fields.
            Dim str As String = UserDefinedToolTip("Email")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1Email_ToolTip), $"Enter Contact 1 Email")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the first contact's first name. It follows the same guard, notify and
    ''' bookkeeping sequence as Contact1Email.
    ''' </summary>
    <VSEditor("tblContact", "Contact1FirstName", MaxLength:=30)>
    Public Property Contact1FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact1FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Only Nothing is rejected. Whitespace or over-long text goes straight to
            ' ChangePropertyValue, since nothing here trims or checks length.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact1FirstName
                If ChangePropertyValue(ItemModel.Contact1FirstName, value, NameOf(Contact1FirstName)) Then
                    Call RaisePropertyChanged(NameOf(Contact1FirstName))
                    ' Raised because Contact1FirstName_Visible depends on whether this value is
                    ' empty in Normal mode.
                    Call RaisePropertyChanged(NameOf(Contact1FirstName_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Goes after MarkAsModified and the Modified flags, so by the time
                ' PropertyModified runs the model, the row and an attached collection are all
                ' flagged.
                PropertyModified(NameOf(Contact1FirstName), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact1FirstName_Label As String
        Get
            Dim str As String = ""
            ' UserGetLabelDsc returning False means no override, and str is then ignored in favour
            ' of the language lookup.
            If UserGetLabelDsc(NameOf(Contact1FirstName), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1FirstName), "Contact 1 First Name")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' An empty or Nothing first name hides the field in Normal mode; in every
                        ' other ViewMode the field stays visible whatever its value.
                        If Contact1FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact1FirstName_ToolTip As String
        Get
            ' The key "FirstName" is the same string that FirstName_ToolTip produces with
            ' NameOf(FirstName), so both first-name fields share one custom tooltip.
            Dim str As String = UserDefinedToolTip("FirstName")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1FirstName_ToolTip), $"Enter Contact 1 First Name")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the first contact's last name, built on the same pattern as the other
    ''' Contact1 strings.
    ''' </summary>
    <VSEditor("tblContact", "Contact1LastName", MaxLength:=30)>
    Public Property Contact1LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact1LastName
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Exit Property leaves before the model check, so a Nothing assignment has no effect
            ' even on a row whose model exists.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact1LastName
                If ChangePropertyValue(ItemModel.Contact1LastName, value, NameOf(Contact1LastName)) Then
                    Call RaisePropertyChanged(NameOf(Contact1LastName))
                    ' Notifies the value first and then its visibility, both only when
                    ' ChangePropertyValue returns True.
                    Call RaisePropertyChanged(NameOf(Contact1LastName_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Contact1LastName), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact1LastName_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact1LastName), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1LastName), "Contact 1 Last Name")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode, Contact1LastName = "" gives False. The
                        ' same value with a Hide or Show verdict from UserCodeCheckVisibility
                        ' never reaches this test.
                        If Contact1LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact1LastName_ToolTip As String
        Get
            ' The key "LastName" is shared with LastName_ToolTip.
            Dim str As String = UserDefinedToolTip("LastName")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1LastName_ToolTip), $"Enter Contact 1 Last Name")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the first contact's mobile number. Its design-time text and tooltip key use
    ''' the name Mobile1, not Contact1Mobile.
    ''' </summary>
    <VSEditor("tblContact", "Contact1Mobile", MaxLength:=20)>
    Public Property Contact1Mobile As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact1Mobile
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Rejecting Nothing means a binding cannot blank this field by pushing a null; it has
            ' to assign an empty string instead.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact1Mobile
                If ChangePropertyValue(ItemModel.Contact1Mobile, value, NameOf(Contact1Mobile)) Then
                    Call RaisePropertyChanged(NameOf(Contact1Mobile))
                    ' Contact1Mobile_Visible reads this value, so both names are raised together
                    ' after a reported change.
                    Call RaisePropertyChanged(NameOf(Contact1Mobile_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Contact1Mobile), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact1Mobile_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact1Mobile), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1Mobile), "Contact 1 Mobile")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1Mobile_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1Mobile))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Empty or Nothing hides the field only when no user verdict exists and
                        ' ViewMode is Normal.
                        If Contact1Mobile = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact1Mobile_ToolTip As String
        Get
            ' The key "Mobile1" is shared with the Contact2Mobile and PupilMobile tooltips.
            Dim str As String = UserDefinedToolTip("Mobile1")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1Mobile_ToolTip), $"Enter Contact 1 Mobile")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the first contact's relationship type. Its tooltip and design-time text use
    ''' the name RelationshipTypeDsc, not the property name.
    ''' </summary>
    <VSEditor("tblRelationshipType", "Contact1RelationshipType", MaxLength:=50)>
    Public Property Contact1RelationshipType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RelationshipTypeDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact1RelationshipType
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' As with the other string fields, Nothing is dropped and "" is stored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact1RelationshipType
                If ChangePropertyValue(ItemModel.Contact1RelationshipType, value, NameOf(Contact1RelationshipType)) Then
                    Call RaisePropertyChanged(NameOf(Contact1RelationshipType))
                    ' Raised because Contact1RelationshipType_Visible hides the field in Normal
                    ' mode when this value is empty.
                    Call RaisePropertyChanged(NameOf(Contact1RelationshipType_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Contact1RelationshipType), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact1RelationshipType_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact1RelationshipType), str) = False Then
                ' The label key matches the property name even though the tooltip key differs, so
                ' label and tooltip overrides are registered under different names for this field.
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1RelationshipType), "Contact 1 Relationship Type")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact1RelationshipType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and no relationship type returns False.
                        ' Any other ViewMode returns True on the Else branch below.
                        If Contact1RelationshipType = "" Then Return False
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
            ' The key "RelationshipTypeDsc" is used instead of the property name, so a custom
            ' tooltip registered under "Contact1RelationshipType" is never found here.
            Dim str As String = UserDefinedToolTip("RelationshipTypeDsc")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1RelationshipType_ToolTip), $"Enter Contact 1 Relationship Type")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field for the first contact's Zendevio ID. It has the same getter, setter and
    ''' visibility shape as Contact1ContactID.
    ''' </summary>
    <VSEditor("tblContact", "Contact1ZendevioID")>
    Public Property Contact1ZendevioID As Nullable(Of Guid)
        Get
            ' Fixed design-time value returned without touching ItemModel, which also makes
            ' Contact1ZendevioID_IsChecked read True in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Contact1ZendevioID.HasValue Then
                        Return ItemModel.Contact1ZendevioID.Value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Nullable(Of Guid))
            ' Nothing is a valid assignment here and clears the stored ID, unlike the string
            ' fields.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact1ZendevioID
                If ChangePropertyValue(ItemModel.Contact1ZendevioID, value, NameOf(Contact1ZendevioID)) Then
                    Call RaisePropertyChanged(NameOf(Contact1ZendevioID))
                    ' Raised because visibility in Normal mode depends on whether the ID has a
                    ' value.
                    Call RaisePropertyChanged(NameOf(Contact1ZendevioID_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Recorded with the nullable from before the change, which may itself be an empty
                ' Nullable.
                PropertyModified(NameOf(Contact1ZendevioID), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact1ZendevioID_Label As String
        Get
            Dim str As String = ""
            ' Label key "Contact1ZendevioID" with fallback text "Contact 1 Zendevio ID".
            If UserGetLabelDsc(NameOf(Contact1ZendevioID), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1ZendevioID), "Contact 1 Zendevio ID")
            Else
                Return str
            End If
        End Get
    End Property
    Public Property Contact1ZendevioID_IsChecked As Boolean
        Get
            ' Derived state: checked exactly when Contact1ZendevioID has a value.
            Return Contact1ZendevioID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Contact1ZendevioID.HasValue
            If value = False Then
                Contact1ZendevioID = Nothing
            Else
                Contact1ZendevioID = Nothing
            End If
            ' The switch and visibility notifications are raised directly, in addition to any the
            ' nested Contact1ZendevioID setter raised.
            RaisePropertyChanged(NameOf(Contact1ZendevioID_IsChecked))
            RaisePropertyChanged(NameOf(Contact1ZendevioID_Visible))
            ' The old value is the HasValue state captured before the assignment, not the Guid.
            PropertyModified(NameOf(Contact1ZendevioID_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1ZendevioID_Visible As Boolean
        Get
            ' Same resolution order as the other nullable fields: user verdict, then Normal-mode
            ' emptiness, then visible.
            Select Case UserCodeCheckVisibility(NameOf(Contact1ZendevioID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' A Contact1ZendevioID with no value is hidden in Normal mode.
                        If Contact1ZendevioID Is Nothing Then Return False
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
            ' The tooltip key ZendevioContactID is shared with the Contact2ZendevioID and
            ' PupilZendevioID tooltips.
            Dim str As String = UserDefinedToolTip("ZendevioContactID")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact1ZendevioID_ToolTip), $"Enter Contact 1 Zendevio ID")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field for the second contact's ID, following the same pattern as
    ''' Contact1ContactID.
    ''' </summary>
    <VSEditor("tblContact", "Contact2ContactID")>
    Public Property Contact2ContactID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' With a model present, the result has a value only when
                    ' ItemModel.Contact2ContactID has one.
                    If ItemModel.Contact2ContactID.HasValue Then
                        Return ItemModel.Contact2ContactID.Value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Nullable(Of Guid))
            ' A missing model drops the assignment before oldValue is read, so there is no
            ' PropertyModified entry.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact2ContactID
                If ChangePropertyValue(ItemModel.Contact2ContactID, value, NameOf(Contact2ContactID)) Then
                    Call RaisePropertyChanged(NameOf(Contact2ContactID))
                    ' Raised together with the value because an empty ID hides the field in Normal
                    ' mode.
                    Call RaisePropertyChanged(NameOf(Contact2ContactID_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Reports the pre-change nullable under the property name.
                PropertyModified(NameOf(Contact2ContactID), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2ContactID_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact2ContactID), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2ContactID), "Contact 2 Contact ID")
            Else
                Return str
            End If
        End Get
    End Property
    Public Property Contact2ContactID_IsChecked As Boolean
        Get
            ' Derived from the Contact2ContactID getter, with no separate storage.
            Return Contact2ContactID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Contact2ContactID.HasValue
            If value = False Then
                Contact2ContactID = Nothing
            Else
                Contact2ContactID = Nothing
            End If
            RaisePropertyChanged(NameOf(Contact2ContactID_IsChecked))
            RaisePropertyChanged(NameOf(Contact2ContactID_Visible))
            ' Logged under the _IsChecked name with the earlier HasValue as the old value.
            PropertyModified(NameOf(Contact2ContactID_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and no second contact ID return False;
                        ' a user Show verdict would return True before this test is reached.
                        If Contact2ContactID Is Nothing Then Return False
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
            ' Shares the "ContactID" tooltip key with Contact1ContactID_ToolTip.
            Dim str As String = UserDefinedToolTip("ContactID")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2ContactID_ToolTip), $"Enter Contact 2 Contact ID")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the second contact's email, following the same pattern as Contact1Email.
    ''' </summary>
    <VSEditor("tblContact", "Contact2Email", MaxLength:=100)>
    Public Property Contact2Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact2Email
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is ignored, and "" is stored and hides the field in Normal mode.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact2Email
                If ChangePropertyValue(ItemModel.Contact2Email, value, NameOf(Contact2Email)) Then
                    Call RaisePropertyChanged(NameOf(Contact2Email))
                    ' Visibility is raised because Contact2Email_Visible compares this value with
                    ' "".
                    Call RaisePropertyChanged(NameOf(Contact2Email_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Runs even when the assigned email equals the current one.
                PropertyModified(NameOf(Contact2Email), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2Email_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact2Email), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2Email), "Contact 2 Email")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Nothing and "" both count as empty under VB string =, so both hide the
                        ' field here.
                        If Contact2Email = "" Then Return False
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
            ' Shares the "Email" tooltip key with three other email fields.
            Dim str As String = UserDefinedToolTip("Email")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2Email_ToolTip), $"Enter Contact 2 Email")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean field stored on the model like Adult; its visibility never depends on its value.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public Property Contact2IncludeInCorrespondence As Boolean
        Get
            ' In design mode and without a model the getter reports False.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact2IncludeInCorrespondence
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact2IncludeInCorrespondence
                If ChangePropertyValue(ItemModel.Contact2IncludeInCorrespondence, value, NameOf(Contact2IncludeInCorrespondence)) Then
                    ' Only the value is raised, because Contact2IncludeInCorrespondence_Visible
                    ' does not read it.
                    Call RaisePropertyChanged(NameOf(Contact2IncludeInCorrespondence))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' As with every setter here, the bookkeeping runs whether or not
                ' ChangePropertyValue reported a change.
                PropertyModified(NameOf(Contact2IncludeInCorrespondence), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2IncludeInCorrespondence_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact2IncludeInCorrespondence), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2IncludeInCorrespondence), "Contact 2 Include In Correspondence")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            ' Hide gives False and Show gives True; Notspecified gives True in every ViewMode, so
            ' a False value still shows the field.
            Select Case UserCodeCheckVisibility(NameOf(Contact2IncludeInCorrespondence))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2IncludeInCorrespondence_ToolTip As String
        Get
            ' The tooltip key matches the property name, while the language lookup below uses the
            ' _ToolTip name.
            Dim str As String = UserDefinedToolTip("Contact2IncludeInCorrespondence")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2IncludeInCorrespondence_ToolTip), $"Enter Contact 2 Include In Correspondence")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the second contact's mobile, following the same pattern as Contact1Mobile.
    ''' </summary>
    <VSEditor("tblContact", "Contact2Mobile", MaxLength:=20)>
    Public Property Contact2Mobile As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact2Mobile
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' A Nothing from a binding leaves the stored mobile and all modified flags untouched.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact2Mobile
                If ChangePropertyValue(ItemModel.Contact2Mobile, value, NameOf(Contact2Mobile)) Then
                    Call RaisePropertyChanged(NameOf(Contact2Mobile))
                    ' Raised because Contact2Mobile_Visible depends on whether this value is empty
                    ' in Normal mode.
                    Call RaisePropertyChanged(NameOf(Contact2Mobile_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Contact2Mobile), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2Mobile_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact2Mobile), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2Mobile), "Contact 2 Mobile")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2Mobile_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2Mobile))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and an empty mobile return False; in
                        ' any other ViewMode the Else branch shows it.
                        If Contact2Mobile = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Contact2Mobile_ToolTip As String
        Get
            ' Shares the "Mobile1" tooltip key with Contact1Mobile and PupilMobile.
            Dim str As String = UserDefinedToolTip("Mobile1")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2Mobile_ToolTip), $"Enter Contact 2 Mobile")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field for the second contact's Zendevio ID, with the same shape as
    ''' Contact1ZendevioID.
    ''' </summary>
    <VSEditor("tblContact", "Contact2ZendevioID")>
    Public Property Contact2ZendevioID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Contact2ZendevioID.HasValue Then
                        Return ItemModel.Contact2ZendevioID.Value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Nullable(Of Guid))
            ' Assigning Nothing clears the ID when a model exists; with no model nothing happens.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Contact2ZendevioID
                If ChangePropertyValue(ItemModel.Contact2ZendevioID, value, NameOf(Contact2ZendevioID)) Then
                    Call RaisePropertyChanged(NameOf(Contact2ZendevioID))
                    ' Visibility is raised because an empty ID hides the field in Normal mode.
                    Call RaisePropertyChanged(NameOf(Contact2ZendevioID_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Contact2ZendevioID), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Contact2ZendevioID_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Contact2ZendevioID), str) = False Then
                ' Label key "Contact2ZendevioID" with fallback text "Contact 2 Zendevio ID".
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2ZendevioID), "Contact 2 Zendevio ID")
            Else
                Return str
            End If
        End Get
    End Property
    Public Property Contact2ZendevioID_IsChecked As Boolean
        Get
            ' Checked exactly when Contact2ZendevioID has a value.
            Return Contact2ZendevioID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Contact2ZendevioID.HasValue
            If value = False Then
                Contact2ZendevioID = Nothing
            Else
                Contact2ZendevioID = Nothing
            End If
            RaisePropertyChanged(NameOf(Contact2ZendevioID_IsChecked))
            RaisePropertyChanged(NameOf(Contact2ZendevioID_Visible))
            ' Logs the earlier HasValue under the _IsChecked name after both notifications.
            PropertyModified(NameOf(Contact2ZendevioID_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ZendevioID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Is Nothing on the nullable checks HasValue, so only a missing ID hides
                        ' the field.
                        If Contact2ZendevioID Is Nothing Then Return False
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
            ' Shares the ZendevioContactID tooltip key with the other two Zendevio ID fields.
            Dim str As String = UserDefinedToolTip("ZendevioContactID")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Contact2ZendevioID_ToolTip), $"Enter Contact 2 Zendevio ID")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the row's own email, separate from the two contact emails and PupilEmail.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Email
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is rejected before any model access, as in the other string setters.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Email
                If ChangePropertyValue(ItemModel.Email, value, NameOf(Email)) Then
                    ' Only Email is raised, so Email_Visible is refreshed for bindings when
                    ' RefreshVisibility raises it.
                    Call RaisePropertyChanged(NameOf(Email))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Recorded after the model, the row and an attached collection have all been
                ' flagged.
                PropertyModified(NameOf(Email), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Email), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Email), "Email")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and an Email of "" or Nothing return
                        ' False.
                        If Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Email_ToolTip As String
        Get
            ' The key "Email" is shared with the Contact1Email, Contact2Email and PupilEmail
            ' tooltips.
            Dim str As String = UserDefinedToolTip("Email")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Email_ToolTip), $"Enter Email")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting order: UserGetFormattedValue returning True wins and str is returned. Otherwise a
    ''' date with a value is formatted as day, short month name and two-digit year in the current UI
    ''' culture. With neither, str is returned as the hook left it, starting from "".
    ''' </summary>
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue(NameOf(FinishDate), str) = False Then
                If FinishDate.HasValue Then
                    ' Uses CurrentUICulture rather than CurrentCulture, so the month abbreviation
                    ' follows the display language of the thread reading the property.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate.Value)
                End If
            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Nullable date field. FinishDate_Formatted, FinishDate_Visible and FinishDate_IsChecked all
    ''' read from it.
    ''' </summary>
    <VSEditor("tblGroupMember", "FinishDate")>
    Public Property FinishDate As Nullable(Of Date)
        Get
            ' Fixed design-time date returned without touching ItemModel, so the formatted text
            ' and the switch also show a value in the designer.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' An empty model date is returned as Nothing, an empty Nullable(Of Date), and
                    ' not as a default date.
                    If ItemModel.FinishDate.HasValue Then
                        Return ItemModel.FinishDate.Value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Nullable(Of Date))
            ' Nothing is accepted and clears the date when a model exists.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.FinishDate
                If ChangePropertyValue(ItemModel.FinishDate, value, NameOf(FinishDate)) Then
                    Call RaisePropertyChanged(NameOf(FinishDate))
                    ' FinishDate_Formatted is derived from this value and has no setter, so it
                    ' must be raised here for bound text to update.
                    Call RaisePropertyChanged(NameOf(FinishDate_Formatted))
                    Call RaisePropertyChanged(NameOf(FinishDate_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Reports the pre-change nullable date under FinishDate.
                PropertyModified(NameOf(FinishDate), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim str As String = ""
            ' Label key "FinishDate" with fallback text "Finish Date".
            If UserGetLabelDsc(NameOf(FinishDate), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(FinishDate), "Finish Date")
            Else
                Return str
            End If
        End Get
    End Property
    ''' <summary>
    ''' A checkbox over the nullable date: the getter reflects HasValue, and the setter either
    ''' clears the date or fills it in.
    ''' </summary>
    Public Property FinishDate_IsChecked As Boolean
        Get
            Return FinishDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = FinishDate.HasValue
            If value = False Then
                ' Unchecking clears the date through the FinishDate setter, which does its own
                ' notification and bookkeeping.
                FinishDate = Nothing
            Else
                ' Checking writes today's date with the time part stripped. This also happens when
                ' a date is already present, so checking an already-checked box replaces any
                ' earlier finish date with today.
                FinishDate = DateTime.Now.Date
            End If
            RaisePropertyChanged(NameOf(FinishDate_IsChecked))
            RaisePropertyChanged(NameOf(FinishDate_Visible))
            ' Logged with the HasValue state from before, so PropertyModified sees False to True
            ' when a date is first added.
            PropertyModified(NameOf(FinishDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FinishDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and no finish date return False;
                        ' setting FinishDate_IsChecked True fills the date, and the raise of
                        ' FinishDate_Visible in that setter lets the field appear.
                        If FinishDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinishDate_ToolTip As String
        Get
            ' NameOf(FinishDate) makes the tooltip key the same as the label key.
            Dim str As String = UserDefinedToolTip(NameOf(FinishDate))
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(FinishDate_ToolTip), $"Enter Finish Date")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the row's own first name; its tooltip key is shared with Contact1FirstName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is ignored, while "" is stored and hides the field in Normal mode.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then
                    ' Only FirstName is raised; FirstName_Visible reaches bindings through
                    ' RefreshVisibility.
                    Call RaisePropertyChanged(NameOf(FirstName))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(FirstName), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(FirstName), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' VB string = makes a Nothing first name count as empty here.
                        If FirstName = "" Then Return False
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
            Dim str As String = UserDefinedToolTip(NameOf(FirstName))
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(FirstName_ToolTip), $"Enter First Name")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid field for the group member ID. It has no _IsChecked switch, and its
    ''' visibility ignores the value.
    ''' </summary>
    <VSEditor("tblGroupMember", "GroupMemberID")>
    Public Property GroupMemberID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.GroupMemberID
                Else
                    ' With no model this returns Nothing, which VB converts to the Guid default
                    ' because the property type is not nullable.
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Guid)
            ' The setter has no separate guard because a Guid cannot be Nothing; only the
            ' missing-model check applies.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.GroupMemberID
                If ChangePropertyValue(ItemModel.GroupMemberID, value, NameOf(GroupMemberID)) Then
                    Call RaisePropertyChanged(NameOf(GroupMemberID))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Records the pre-change Guid even when ChangePropertyValue reports no change.
                PropertyModified(NameOf(GroupMemberID), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(GroupMemberID), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(GroupMemberID), "Group Member ID")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            ' Hide gives False, Show gives True, Notspecified gives True in every ViewMode, and
            ' any other value gives False.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ToolTip As String
        Get
            ' Tooltip key "GroupMemberID", taken from NameOf.
            Dim str As String = UserDefinedToolTip(NameOf(GroupMemberID))
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(GroupMemberID_ToolTip), $"Enter Group Member ID")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the row's own last name; its tooltip key "LastName" is shared with
    ''' Contact1LastName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' A Nothing from a binding neither clears the field nor sets any modified flag.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then
                    ' Only LastName is raised; its visibility is re-raised by RefreshVisibility.
                    Call RaisePropertyChanged(NameOf(LastName))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(LastName), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(LastName), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and a blank last name return False; the
                        ' Else branch shows it in every other ViewMode.
                        If LastName = "" Then Return False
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
            Dim str As String = UserDefinedToolTip("LastName")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(LastName_ToolTip), $"Enter Last Name")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field for the leave reason, stored on the model. It is hidden in Normal mode
    ''' when empty.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReason")>
    Public Property LeaveReason As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' With a model present, the value is returned only when ItemModel.LeaveReason
                    ' has one; otherwise Nothing.
                    If ItemModel.LeaveReason.HasValue Then
                        Return ItemModel.LeaveReason.Value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Nullable(Of Guid))
            ' Nothing is accepted and clears the reason when a model exists.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LeaveReason
                If ChangePropertyValue(ItemModel.LeaveReason, value, NameOf(LeaveReason)) Then
                    Call RaisePropertyChanged(NameOf(LeaveReason))
                    ' Raised because visibility depends on whether a reason is set.
                    Call RaisePropertyChanged(NameOf(LeaveReason_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(LeaveReason), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(LeaveReason), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(LeaveReason), "Leave Reason")
            Else
                Return str
            End If
        End Get
    End Property
    Public Property LeaveReason_IsChecked As Boolean
        Get
            ' Derived from the LeaveReason getter, with no storage of its own.
            Return LeaveReason.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = LeaveReason.HasValue
            If value = False Then
                LeaveReason = Nothing
            Else
                LeaveReason = Nothing
            End If
            RaisePropertyChanged(NameOf(LeaveReason_IsChecked))
            RaisePropertyChanged(NameOf(LeaveReason_Visible))
            ' The old HasValue is logged under LeaveReason_IsChecked after both notifications.
            PropertyModified(NameOf(LeaveReason_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LeaveReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Is Nothing tests HasValue on the nullable, so only a missing reason
                        ' hides the field.
                        If LeaveReason Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ToolTip As String
        Get
            ' The tooltip key matches the property name.
            Dim str As String = UserDefinedToolTip("LeaveReason")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(LeaveReason_ToolTip), $"Enter Leave Reason")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the member number, with a MaxLength argument on the attribute that this
    ''' setter does not check.
    ''' </summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public Property MemberNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MemberNo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MemberNo
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is rejected before any model access.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.MemberNo
                If ChangePropertyValue(ItemModel.MemberNo, value, NameOf(MemberNo)) Then
                    ' Only MemberNo is raised; its visibility is refreshed through
                    ' RefreshVisibility.
                    Call RaisePropertyChanged(NameOf(MemberNo))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(MemberNo), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MemberNo_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(MemberNo), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(MemberNo), "Member No")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property MemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MemberNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and a member number of "" or Nothing
                        ' return False.
                        If MemberNo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MemberNo_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("MemberNo")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(MemberNo_ToolTip), $"Enter Member No")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Free-text string field for notes; the setter accepts any non-Nothing text, including "".
    ''' </summary>
    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Notes
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' A Nothing assignment is dropped, so clearing notes needs an empty string.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Notes
                If ChangePropertyValue(ItemModel.Notes, value, NameOf(Notes)) Then
                    ' Only Notes is raised, so an edit that empties the notes does not notify
                    ' Notes_Visible here.
                    Call RaisePropertyChanged(NameOf(Notes))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Notes), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Notes), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Notes), "Notes")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and empty notes return False; a Show
                        ' verdict from UserCodeCheckVisibility would return True first.
                        If Notes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("Notes")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Notes_ToolTip), $"Enter Notes")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the member's part, following the plain string pattern with no visibility
    ''' raise in the setter.
    ''' </summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public Property Part As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Part Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Part
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is ignored; "" is stored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Part
                If ChangePropertyValue(ItemModel.Part, value, NameOf(Part)) Then
                    ' Only Part is raised; Part_Visible is refreshed through RefreshVisibility.
                    Call RaisePropertyChanged(NameOf(Part))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Part), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Part_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Part), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Part), "Part")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Part_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Part))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and an empty part return False.
                        If Part = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Part_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("Part")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Part_ToolTip), $"Enter Part")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the pupil's own email; its design-time text matches the other email fields.
    ''' </summary>
    <VSEditor("tblContact", "PupilEmail", MaxLength:=100)>
    Public Property PupilEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilEmail
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' A Nothing from a binding is dropped before any bookkeeping.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilEmail
                If ChangePropertyValue(ItemModel.PupilEmail, value, NameOf(PupilEmail)) Then
                    ' Only PupilEmail is raised, even though PupilEmail_Visible reads this value
                    ' in Normal mode.
                    Call RaisePropertyChanged(NameOf(PupilEmail))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(PupilEmail), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilEmail_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(PupilEmail), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilEmail), "Pupil Email")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property PupilEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' VB string = treats Nothing as "", so a missing pupil email hides the
                        ' field in Normal mode.
                        If PupilEmail = "" Then Return False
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
            ' Uses the shared "Email" key, so the pupil email shows the same custom tooltip as the
            ' other email fields.
            Dim str As String = UserDefinedToolTip("Email")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilEmail_ToolTip), $"Enter Pupil Email")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid field for the pupil ID, shown whenever no user verdict applies.
    ''' </summary>
    <VSEditor("tblPupil", "PupilID")>
    Public Property PupilID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilID
                Else
                    ' Returns Nothing, which becomes the Guid default, when there is no model.
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Guid)
            ' Only the missing-model check guards this setter, since a Guid cannot be Nothing.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, value, NameOf(PupilID)) Then
                    Call RaisePropertyChanged(NameOf(PupilID))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Logs the pre-change Guid under PupilID.
                PropertyModified(NameOf(PupilID), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(PupilID), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            ' Only a Hide verdict, or an unlisted enum value, hides the pupil ID; Notspecified
            ' shows it in every ViewMode.
            Select Case UserCodeCheckVisibility(NameOf(PupilID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip(NameOf(PupilID))
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilID_ToolTip), $"Enter Pupil ID")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the pupil's mobile; its design-time text and tooltip key use the name
    ''' Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "PupilMobile", MaxLength:=20)>
    Public Property PupilMobile As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilMobile
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is rejected and "" is stored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilMobile
                If ChangePropertyValue(ItemModel.PupilMobile, value, NameOf(PupilMobile)) Then
                    ' Only PupilMobile is raised; its visibility is refreshed through
                    ' RefreshVisibility.
                    Call RaisePropertyChanged(NameOf(PupilMobile))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(PupilMobile), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilMobile_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(PupilMobile), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilMobile), "Pupil Mobile")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property PupilMobile_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilMobile))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and an empty mobile return False.
                        If PupilMobile = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilMobile_ToolTip As String
        Get
            ' Shares the "Mobile1" key with the two contact mobile tooltips.
            Dim str As String = UserDefinedToolTip("Mobile1")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilMobile_ToolTip), $"Enter Pupil Mobile")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field for the pupil's Zendevio ID, with the same shape as the two contact
    ''' Zendevio IDs.
    ''' </summary>
    <VSEditor("tblContact", "PupilZendevioID")>
    Public Property PupilZendevioID As Nullable(Of Guid)
        Get
            ' Fixed design-time value returned without reading ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.PupilZendevioID.HasValue Then
                        Return ItemModel.PupilZendevioID.Value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Nullable(Of Guid))
            ' Assigning Nothing clears the ID when a model exists.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilZendevioID
                If ChangePropertyValue(ItemModel.PupilZendevioID, value, NameOf(PupilZendevioID)) Then
                    Call RaisePropertyChanged(NameOf(PupilZendevioID))
                    ' Raised because an empty ID hides the field in Normal mode.
                    Call RaisePropertyChanged(NameOf(PupilZendevioID_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(PupilZendevioID), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilZendevioID_Label As String
        Get
            Dim str As String = ""
            ' Label key "PupilZendevioID" with fallback text "Pupil Zendevio ID".
            If UserGetLabelDsc(NameOf(PupilZendevioID), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilZendevioID), "Pupil Zendevio ID")
            Else
                Return str
            End If
        End Get
    End Property
    Public Property PupilZendevioID_IsChecked As Boolean
        Get
            ' Checked exactly when PupilZendevioID has a value.
            Return PupilZendevioID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = PupilZendevioID.HasValue
            If value = False Then
                PupilZendevioID = Nothing
            Else
                PupilZendevioID = Nothing
            End If
            RaisePropertyChanged(NameOf(PupilZendevioID_IsChecked))
            RaisePropertyChanged(NameOf(PupilZendevioID_Visible))
            ' Recorded under PupilZendevioID_IsChecked with the old HasValue state.
            PropertyModified(NameOf(PupilZendevioID_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilZendevioID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and no ID return False; any other
                        ' ViewMode shows the field.
                        If PupilZendevioID Is Nothing Then Return False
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
            ' Shares the ZendevioContactID tooltip key.
            Dim str As String = UserDefinedToolTip("ZendevioContactID")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilZendevioID_ToolTip), $"Enter Pupil Zendevio ID")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same order as FinishDate_Formatted: the hook first, then day, short month and two-digit year
    ''' in the current UI culture when StartDate has a value, else str as the hook left it.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue(NameOf(StartDate), str) = False Then
                If StartDate.HasValue Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate.Value)
                End If
            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Nullable date field read by StartDate_Formatted, StartDate_Visible and StartDate_IsChecked.
    ''' </summary>
    <VSEditor("tblGroupMember", "StartDate")>
    Public Property StartDate As Nullable(Of Date)
        Get
            ' Fixed design-time date; the formatted text and the switch derive from it in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.StartDate.HasValue Then
                        Return ItemModel.StartDate.Value
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Nullable(Of Date))
            ' Nothing clears the start date when a model exists.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.StartDate
                If ChangePropertyValue(ItemModel.StartDate, value, NameOf(StartDate)) Then
                    Call RaisePropertyChanged(NameOf(StartDate))
                    ' StartDate_Formatted has no storage of its own, so it is raised here whenever
                    ' the date changes.
                    Call RaisePropertyChanged(NameOf(StartDate_Formatted))
                    Call RaisePropertyChanged(NameOf(StartDate_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Reports the pre-change nullable date after all modified flags are set.
                PropertyModified(NameOf(StartDate), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(StartDate), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(StartDate), "Start Date")
            Else
                Return str
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checkbox over the nullable start date, with the same clear-or-fill behaviour as
    ''' FinishDate_IsChecked.
    ''' </summary>
    Public Property StartDate_IsChecked As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = StartDate.HasValue
            If value = False Then
                StartDate = Nothing
            Else
                ' Checking writes today's date at midnight through the StartDate setter. An
                ' existing start date is replaced with today as well.
                StartDate = DateTime.Now.Date
            End If
            RaisePropertyChanged(NameOf(StartDate_IsChecked))
            RaisePropertyChanged(NameOf(StartDate_Visible))
            ' Logged with the earlier HasValue state as the old value.
            PropertyModified(NameOf(StartDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and no start date return False.
                        If StartDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            ' The tooltip key comes from NameOf(StartDate).
            Dim str As String = UserDefinedToolTip(NameOf(StartDate))
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(StartDate_ToolTip), $"Enter Start Date")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String status field. The attribute carries MaxLength 1, but the setter passes any
    ''' non-Nothing string through.
    ''' </summary>
    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Status
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is ignored and "" is stored, which hides the field in Normal mode.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Status
                If ChangePropertyValue(ItemModel.Status, value, NameOf(Status)) Then
                    ' Only Status is raised; Status_Visible is refreshed through
                    ' RefreshVisibility.
                    Call RaisePropertyChanged(NameOf(Status))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Status), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Status), str) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and an empty status return False.
                        If Status = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("Status")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Status_ToolTip), $"Enter Status")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' String field for the subject text; its label fallback reads "Subject", not the property
    ''' name.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubjectDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubjectDsc
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is dropped before any model access.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SubjectDsc
                If ChangePropertyValue(ItemModel.SubjectDsc, value, NameOf(SubjectDsc)) Then
                    Call RaisePropertyChanged(NameOf(SubjectDsc))
                    ' Raised because SubjectDsc_Visible hides an empty subject in Normal mode.
                    Call RaisePropertyChanged(NameOf(SubjectDsc_Visible))
                End If
                Call ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(SubjectDsc), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(SubjectDsc), str) = False Then
                ' The key is "SubjectDsc", but the fallback English text is "Subject".
                Return XperiosLanguage.GetLanguageString(NameOf(SubjectDsc), "Subject")
            Else
                Return str
            End If
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SubjectDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Vmode = ViewMode
                    If Vmode = ViewModeEnum.Normal Then
                        ' Trace: Notspecified, Normal mode and an empty subject return False.
                        If SubjectDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("SubjectDsc")
            If str = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(SubjectDsc_ToolTip), $"Enter Subject")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection and returns Nothing when the row has none, as in design
    ''' mode, where the constructor never sets the collection.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property
    ''' <summary>
    ''' Outside design mode it stores the collection, records Attach and, when Attach is True, adds
    ''' itself to the collection's VmList. ItemTypeDsc and InitialiseViewModel run in both modes,
    ''' after the collection link is set.
    ''' </summary>
    Public Sub New(ParentCollection As GroupMember_SelectAttendeesByGroupIDViewModelCollection, Attach As Boolean)
        ' In the designer, no collection link is made, Attached is not set and the row is not
        ' added to any list.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            ' Attached is also what the setters check before flagging ParentCollection.Modified,
            ' so a row created with Attach False never flags its collection.
            Attached = Attach
            If Attach = True Then
                ' The row adds itself, so callers must not also add it to VmList or it would
                ' appear twice.
                Call Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "GroupMember_SelectAttendeesByGroupIDs"
        ' Called last, so ParentCollection, Attached and ItemTypeDsc are already set for anything
        ' it reads.
        Call InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Re-raises all 29 _Visible names so bindings re-read them after ViewMode or user visibility
    ''' rules change. Several setters (Email, FirstName, LastName, MemberNo, Notes, Part,
    ''' PupilEmail, PupilMobile, Status) raise only their own name, so this is also where their
    ''' visibility gets re-read.
    ''' </summary>
    Protected Overrides Sub RefreshVisibility()
        Call RaisePropertyChanged(NameOf(Adult_Visible))
        Call RaisePropertyChanged(NameOf(Contact1ContactID_Visible))
        Call RaisePropertyChanged(NameOf(Contact1Email_Visible))
        Call RaisePropertyChanged(NameOf(Contact1FirstName_Visible))
        Call RaisePropertyChanged(NameOf(Contact1LastName_Visible))
        Call RaisePropertyChanged(NameOf(Contact1Mobile_Visible))
        Call RaisePropertyChanged(NameOf(Contact1RelationshipType_Visible))
        Call RaisePropertyChanged(NameOf(Contact1ZendevioID_Visible))
        Call RaisePropertyChanged(NameOf(Contact2ContactID_Visible))
        Call RaisePropertyChanged(NameOf(Contact2Email_Visible))
        Call RaisePropertyChanged(NameOf(Contact2IncludeInCorrespondence_Visible))
        Call RaisePropertyChanged(NameOf(Contact2Mobile_Visible))
        Call RaisePropertyChanged(NameOf(Contact2ZendevioID_Visible))
        Call RaisePropertyChanged(NameOf(Email_Visible))
        Call RaisePropertyChanged(NameOf(FinishDate_Visible))
        Call RaisePropertyChanged(NameOf(FirstName_Visible))
        Call RaisePropertyChanged(NameOf(GroupMemberID_Visible))
        Call RaisePropertyChanged(NameOf(LastName_Visible))
        Call RaisePropertyChanged(NameOf(LeaveReason_Visible))
        Call RaisePropertyChanged(NameOf(MemberNo_Visible))
        Call RaisePropertyChanged(NameOf(Notes_Visible))
        Call RaisePropertyChanged(NameOf(Part_Visible))
        Call RaisePropertyChanged(NameOf(PupilEmail_Visible))
        Call RaisePropertyChanged(NameOf(PupilID_Visible))
        Call RaisePropertyChanged(NameOf(PupilMobile_Visible))
        Call RaisePropertyChanged(NameOf(PupilZendevioID_Visible))
        Call RaisePropertyChanged(NameOf(StartDate_Visible))
        Call RaisePropertyChanged(NameOf(Status_Visible))
        Call RaisePropertyChanged(NameOf(SubjectDsc_Visible))
        ' The user hook runs after the built-in notifications, so any extra names it raises come
        ' after these.
        Call UserRefreshVisibility()
    End Sub

End Class

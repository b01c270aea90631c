' Presents one row of a contact-based event-delegate listing to the UI as bindable properties,
' each backed by a field of EventDelegate_SelectByContactModel held in ItemModelBase. Each field
' follows one pattern. A value property reads from the model, or returns a fixed value in design
' mode. Its setter writes through ChangePropertyValue, raises notifications, and flags the model,
' this item and, when attached, the parent collection as modified. Label, visibility and tooltip
' companions consult a user hook first and fall back to defaults, while dates add formatted text
' and nullable Guids a checked toggle. The constructor must link the item to its collection before
' setters touch ParentCollection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegate_SelectByContactViewModel
    Inherits ListItemBaseViewModel

    '****************************************************
    'ViewModel for EventDelegate_SelectByContactViewModel  
    'This file contains the Generated Auto Property Definitions  
    '****************************************************

#Region "Auto-Gen Properties"

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection, which the constructor assigns outside
    ''' design mode; every setter reaches the collection's Modified flag and both parent lookups
    ''' reach the owning view models through this property.
    ''' </summary>
    Public ReadOnly Property ParentCollection As EventDelegate_SelectByContactViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over the base ItemModelBase; every value getter and setter below reads and
    ''' writes this model, so while it is Nothing the getters return Nothing and the setters exit
    ''' without effect.
    ''' </summary>
    Public Property ItemModel As EventDelegate_SelectByContactModel
        Get
            Return ItemModelBase
        End Get
        Set(value As EventDelegate_SelectByContactModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Display text for ApplicationDateTime, rebuilt on every read; the ApplicationDateTime setter
    ''' raises a change for this name so bound text refreshes together with the date.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            ' The variable is seeded with an empty string and handed to UserGetFormattedValue;
            ' when that hook returns True, whatever the variable then holds is returned unchanged.
            ApplicationDateTime_Formatted = ""
            If Me.UserGetFormattedValue("ApplicationDateTime", ApplicationDateTime_Formatted) = False Then
                ' Fallback format is a two-digit day, the month abbreviation of the current UI
                ' culture and a two-digit year, so the same date reads differently under different
                ' UI cultures. Because Date is a value type, an unset date is the type's default
                ' and is formatted as that rather than as blank text.
                ApplicationDateTime_Formatted = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return ApplicationDateTime_Formatted
        End Get
    End Property

    ''' <summary>
    ''' Maps to the model field of the same name; its three-branch getter and flag-setting setter
    ''' are the shape every value property below repeats.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ApplicationDateTime")>
    Public Property ApplicationDateTime As Date
        Get
            ' Design mode is tested first so a designer surface gets a fixed value without any
            ' model being present.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                ' CDate parses this literal using the current culture's date rules.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationDateTime
            Else
                ' For a Date, Nothing yields the type's default value, which
                ' ApplicationDateTime_Visible treats as empty.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            ' Assignments made before a model is attached are dropped silently, with no
            ' notification and no modified flags.
            If ItemModel Is Nothing Then Exit Property
            ' Captured before ChangePropertyValue so PropertyModified receives the value the model
            ' held before the write.
            Dim OldValue As Date = ItemModel.ApplicationDateTime
            ' ChangePropertyValue receives the model field, the new value and the property name;
            ' its Boolean result gates only the change notifications that follow.
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime")
            If Changed = True Then
                RaisePropertyChanged("ApplicationDateTime")
                ' The formatted text is derived from this value, so it is notified alongside it;
                ' without this a bound label would keep showing the previous date.
                RaisePropertyChanged("ApplicationDateTime_Formatted")
            End If
            ' These four steps run whether or not Changed is True, so assigning the current value
            ' again still marks the model, this item and the collection as modified and still
            ' calls PropertyModified.
            ItemModel.MarkAsModified()
            ' Only attached items propagate the flag; an item built with Attach False leaves its
            ' collection's Modified flag untouched.
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            ' Reports the property name and its prior value; every setter in this class passes
            ' True as the third argument.
            PropertyModified("ApplicationDateTime", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label resolution asks UserGetLabelDsc first; when it returns False, XperiosLanguage is given
    ''' the field name as key and an English display text to resolve instead.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            ApplicationDateTime_Label = ""
            If Me.UserGetLabelDsc("ApplicationDateTime", ApplicationDateTime_Label) = False Then
                ApplicationDateTime_Label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return ApplicationDateTime_Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility has two tiers: UserCodeCheckVisibility can force Hide or Show; on UseDefault,
    ''' read-only mode hides the field when it holds no value and every other mode shows it; any
    ''' other enum value hides it.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Hide and Show assign the implicit return variable and leave the Select, so
                    ' the getter returns that value at End Get rather than through a Return.
                    ApplicationDateTime_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ApplicationDateTime_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Compares against the Date default, so in read-only mode a row whose
                            ' date was never set returns False and any other date returns True.
                            If ApplicationDateTime = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any result outside the three handled enum values hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip text comes from UserDefinedToolTip when it returns something non-empty;
    ''' otherwise a fixed English prompt is used.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            ApplicationDateTime_ToolTip = Me.UserDefinedToolTip("ApplicationDateTime")
            ' There is no Return here: VB returns the implicit variable named after the property
            ' at End Get, so this fallback assignment becomes the result.
            If ApplicationDateTime_ToolTip = "" Then ApplicationDateTime_ToolTip = "Enter ApplicationDateTime"
        End Get
    End Property

    ''' <summary>
    ''' Reference text stored on the event-delegate record; like every String field here, its getter
    ''' passes the model value through unchanged.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef As String
        Get
            ' Design mode returns a literal containing the field name, so designer previews show
            ' which field each control is bound to.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationRef
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' The null test comes first: assigning Nothing is ignored entirely, so a caller
            ' clearing the text must assign an empty string. Every String setter in this class has
            ' this guard; the Date, Guid and Boolean setters do not.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.ApplicationRef
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef")
            If Changed = True Then
                ' Only the value itself is notified; no formatted or visibility companion is
                ' raised for this field.
                RaisePropertyChanged("ApplicationRef")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ApplicationRef", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label As String
        Get
            ApplicationRef_Label = ""
            ' Same two-step lookup as the other labels, with "Application Ref" as the English text
            ' passed to the language lookup.
            If Me.UserGetLabelDsc("ApplicationRef", ApplicationRef_Label) = False Then
                ApplicationRef_Label = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return ApplicationRef_Label
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            ' Same two-tier visibility decision, but the read-only emptiness test is a string
            ' comparison.
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ApplicationRef_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ApplicationRef_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' In VB, comparing a String to "" with = treats Nothing as equal to
                            ' "", so in read-only mode both a null and an empty reference hide the
                            ' field, while "A" shows it.
                            If ApplicationRef = "" Then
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

    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get
            ' The hook is queried with the field's own name; an empty answer produces "Enter
            ' ApplicationRef".
            ApplicationRef_ToolTip = Me.UserDefinedToolTip("ApplicationRef")
            If ApplicationRef_ToolTip = "" Then ApplicationRef_ToolTip = "Enter ApplicationRef"
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference on the event-delegate record; whether it holds a value drives both
    ''' Booker_IsChecked and read-only visibility.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Booker")>
    Public Property Booker As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so HasValue is True and Booker_IsChecked
            ' reads True in the designer.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's value when present and Nothing otherwise, so a model without
                ' a value yields a Guid? whose HasValue is False.
                If ItemModel.Booker.HasValue Then
                    Return ItemModel.Booker
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' No null-value guard here: assigning Nothing is the way Booker is cleared, and
            ' Booker_IsChecked relies on that.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid? = ItemModel.Booker
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.Booker, value, "Booker")
            If Changed = True Then
                RaisePropertyChanged("Booker")
                ' Booker_Visible reads HasValue in read-only mode, so it is notified whenever the
                ' value changes, for example from a Guid to Nothing.
                RaisePropertyChanged("Booker_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Booker", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Booker_Label = ""
            ' Label lookup as for the other fields, with "Booker" as the English text.
            If Me.UserGetLabelDsc("Booker", Booker_Label) = False Then
                Booker_Label = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return Booker_Label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style toggle bound to whether Booker currently holds a value.
    ''' </summary>
    Public Property Booker_IsChecked As Boolean
        Get
            ' True exactly when Booker is not Nothing, which reads through the Booker getter and
            ' so is True in design mode.
            Return Booker.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Read before any clearing so PropertyModified receives the checked state from before
            ' the toggle.
            Dim OldValue As Boolean = Booker.HasValue
            ' Only unchecking acts: it routes Nothing through the Booker setter, which writes the
            ' model, raises Booker and Booker_Visible and sets the modified flags. Checking leaves
            ' Booker untouched, so the getter keeps returning False until some Guid is assigned to
            ' Booker.
            If value = False Then
                Booker = Nothing
            End If
            ' These notifications and the PropertyModified call run for both True and False.
            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            PropertyModified("Booker_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Visible As Boolean
        Get
            ' Same two-tier visibility decision; the read-only test here is on HasValue rather
            ' than on a default or empty value.
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Booker_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Booker_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Example: in read-only mode Booker set to Nothing gives False, and
                            ' any Guid gives True.
                            If Booker.HasValue = False Then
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

    Public ReadOnly Property Booker_ToolTip As String
        Get
            ' Tooltip key is the field name; the fallback is "Enter Booker".
            Booker_ToolTip = Me.UserDefinedToolTip("Booker")
            If Booker_ToolTip = "" Then Booker_ToolTip = "Enter Booker"
        End Get
    End Property

    ''' <summary>
    ''' Booker's first name, declared against tblContact although Booker itself is declared against
    ''' tblEventDelegate; the setter writes only this text field and never changes Booker.
    ''' </summary>
    <VSEditor("tblContact", "BookerFirstName", MaxLength:=30)>
    Public Property BookerFirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                ' The same design literal is returned by DebtorFirstName and PupilFirstName.
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BookerFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Same null guard as the other String setters: Nothing is ignored and "" clears the
            ' name.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.BookerFirstName
            ' The write goes through ChangePropertyValue like every other field, with the property
            ' name used for change tracking.
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.BookerFirstName, value, "BookerFirstName")
            If Changed = True Then
                RaisePropertyChanged("BookerFirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("BookerFirstName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property BookerFirstName_Label As String
        Get
            BookerFirstName_Label = ""
            ' Label lookup uses the full property name as key even though the tooltip below uses a
            ' shorter key.
            If Me.UserGetLabelDsc("BookerFirstName", BookerFirstName_Label) = False Then
                BookerFirstName_Label = XperiosLanguage.GetLanguageString("BookerFirstName", "Booker First Name")
            End If
            Return BookerFirstName_Label
        End Get
    End Property

    Public ReadOnly Property BookerFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    BookerFirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    BookerFirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Null or empty hides the field in read-only mode; any other text
                            ' shows it.
                            If BookerFirstName = "" Then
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

    Public ReadOnly Property BookerFirstName_ToolTip As String
        Get
            ' The tooltip hook is queried with "FirstName", not "BookerFirstName"; DebtorFirstName
            ' and PupilFirstName use the same key, so one user-defined tooltip and the same "Enter
            ' FirstName" fallback apply to all three.
            BookerFirstName_ToolTip = Me.UserDefinedToolTip("FirstName")
            If BookerFirstName_ToolTip = "" Then BookerFirstName_ToolTip = "Enter FirstName"
        End Get
    End Property

    ''' <summary>
    ''' Booker's last name, same pattern as BookerFirstName with a 30-character length recorded on
    ''' the attribute.
    ''' </summary>
    <VSEditor("tblContact", "BookerLastName", MaxLength:=30)>
    Public Property BookerLastName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BookerLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null assignments are ignored; assign "" to clear.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.BookerLastName
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.BookerLastName, value, "BookerLastName")
            If Changed = True Then
                RaisePropertyChanged("BookerLastName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("BookerLastName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property BookerLastName_Label As String
        Get
            BookerLastName_Label = ""
            ' Label key is the full property name "BookerLastName".
            If Me.UserGetLabelDsc("BookerLastName", BookerLastName_Label) = False Then
                BookerLastName_Label = XperiosLanguage.GetLanguageString("BookerLastName", "Booker Last Name")
            End If
            Return BookerLastName_Label
        End Get
    End Property

    Public ReadOnly Property BookerLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    BookerLastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    BookerLastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides this field when the last name is null or empty.
                            If BookerLastName = "" Then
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

    Public ReadOnly Property BookerLastName_ToolTip As String
        Get
            ' Queried with the shared key "LastName", which DebtorLastName and PupilLastName also
            ' use.
            BookerLastName_ToolTip = Me.UserDefinedToolTip("LastName")
            If BookerLastName_ToolTip = "" Then BookerLastName_ToolTip = "Enter LastName"
        End Get
    End Property

    ''' <summary>
    ''' Booker's title text, with a 10-character length recorded on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "BookerTitle", MaxLength:=10)>
    Public Property BookerTitle As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BookerTitle
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null assignments are ignored; assign "" to clear the title.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.BookerTitle
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.BookerTitle, value, "BookerTitle")
            If Changed = True Then
                RaisePropertyChanged("BookerTitle")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("BookerTitle", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property BookerTitle_Label As String
        Get
            BookerTitle_Label = ""
            If Me.UserGetLabelDsc("BookerTitle", BookerTitle_Label) = False Then
                BookerTitle_Label = XperiosLanguage.GetLanguageString("BookerTitle", "Booker Title")
            End If
            Return BookerTitle_Label
        End Get
    End Property

    Public ReadOnly Property BookerTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    BookerTitle_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    BookerTitle_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides an empty or null title.
                            If BookerTitle = "" Then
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

    Public ReadOnly Property BookerTitle_ToolTip As String
        Get
            ' Queried with the shared key "Title", which DebtorTitle also uses, so both fields
            ' show the same tooltip.
            BookerTitle_ToolTip = Me.UserDefinedToolTip("Title")
            If BookerTitle_ToolTip = "" Then BookerTitle_ToolTip = "Enter Title"
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid on the event-delegate record, handled exactly like Booker, including its
    ''' checked toggle and HasValue-based visibility.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Debtor")>
    Public Property Debtor As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so Debtor_IsChecked reads True in the
            ' designer.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Value present or absent is passed straight through as a Guid?.
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Nothing is accepted here and clears the reference, which Debtor_IsChecked depends
            ' on.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid? = ItemModel.Debtor
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.Debtor, value, "Debtor")
            If Changed = True Then
                RaisePropertyChanged("Debtor")
                ' Debtor_Visible depends on HasValue in read-only mode, so it is raised with every
                ' change.
                RaisePropertyChanged("Debtor_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Debtor", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Debtor_Label = ""
            If Me.UserGetLabelDsc("Debtor", Debtor_Label) = False Then
                Debtor_Label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Debtor_Label
        End Get
    End Property

    ''' <summary>
    ''' Toggle bound to whether Debtor holds a value; it mirrors Booker_IsChecked.
    ''' </summary>
    Public Property Debtor_IsChecked As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Captured before the setter may clear Debtor, so the prior checked state is reported.
            Dim OldValue As Boolean = Debtor.HasValue
            ' Unchecking assigns Nothing through the Debtor setter, which raises Debtor and
            ' Debtor_Visible and flags the item modified; checking does not assign anything to
            ' Debtor.
            If value = False Then
                Debtor = Nothing
            End If
            ' Raised whether the new value was True or False.
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Debtor_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Debtor_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' In read-only mode a Debtor without a value is hidden.
                            If Debtor.HasValue = False Then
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

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            ' Tooltip key "Debtor" with "Enter Debtor" as the fallback.
            Debtor_ToolTip = Me.UserDefinedToolTip("Debtor")
            If Debtor_ToolTip = "" Then Debtor_ToolTip = "Enter Debtor"
        End Get
    End Property

    ''' <summary>
    ''' Debtor contact name with a 100-character length recorded on the attribute, the longest text
    ''' field in this class.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public Property DebtorContactName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorContactName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to clear the contact name.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.DebtorContactName
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.DebtorContactName, value, "DebtorContactName")
            If Changed = True Then
                RaisePropertyChanged("DebtorContactName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DebtorContactName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtorContactName_Label As String
        Get
            DebtorContactName_Label = ""
            If Me.UserGetLabelDsc("DebtorContactName", DebtorContactName_Label) = False Then
                DebtorContactName_Label = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return DebtorContactName_Label
        End Get
    End Property

    Public ReadOnly Property DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    DebtorContactName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    DebtorContactName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty contact name.
                            If DebtorContactName = "" Then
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

    Public ReadOnly Property DebtorContactName_ToolTip As String
        Get
            ' Queried with "ContactName" rather than the property name, and the fallback prompt
            ' uses the same short key.
            DebtorContactName_ToolTip = Me.UserDefinedToolTip("ContactName")
            If DebtorContactName_ToolTip = "" Then DebtorContactName_ToolTip = "Enter ContactName"
        End Get
    End Property

    ''' <summary>
    ''' Debtor's first name, same pattern as BookerFirstName.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null assignments are ignored as in the other String setters.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.DebtorFirstName
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.DebtorFirstName, value, "DebtorFirstName")
            If Changed = True Then
                RaisePropertyChanged("DebtorFirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DebtorFirstName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            DebtorFirstName_Label = ""
            If Me.UserGetLabelDsc("DebtorFirstName", DebtorFirstName_Label) = False Then
                DebtorFirstName_Label = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return DebtorFirstName_Label
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    DebtorFirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    DebtorFirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty first name.
                            If DebtorFirstName = "" Then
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

    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            ' Shares the "FirstName" tooltip key with BookerFirstName and PupilFirstName.
            DebtorFirstName_ToolTip = Me.UserDefinedToolTip("FirstName")
            If DebtorFirstName_ToolTip = "" Then DebtorFirstName_ToolTip = "Enter FirstName"
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from tblContact; unlike the other fields it has no empty state, which changes
    ''' how its visibility is decided.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public Property DebtorIndividual As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                ' For a Boolean, Nothing is False, so in design mode this field reads False.
                Return Nothing
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorIndividual
            Else
                ' With no model attached it also reads False, so a caller cannot tell an absent
                ' model from a False flag through this property.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            ' No null-value guard is needed: assigning Nothing to a Boolean parameter arrives as
            ' False.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Boolean = ItemModel.DebtorIndividual
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.DebtorIndividual, value, "DebtorIndividual")
            If Changed = True Then
                RaisePropertyChanged("DebtorIndividual")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DebtorIndividual", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtorIndividual_Label As String
        Get
            DebtorIndividual_Label = ""
            If Me.UserGetLabelDsc("DebtorIndividual", DebtorIndividual_Label) = False Then
                DebtorIndividual_Label = XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
            End If
            Return DebtorIndividual_Label
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    DebtorIndividual_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    DebtorIndividual_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' The inner Select has only a Case Else, so under UseDefault the field is
                    ' shown in every view mode, read-only included, whatever its value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_ToolTip As String
        Get
            ' Queried with the short key "Individual"; the fallback is "Enter Individual".
            DebtorIndividual_ToolTip = Me.UserDefinedToolTip("Individual")
            If DebtorIndividual_ToolTip = "" Then DebtorIndividual_ToolTip = "Enter Individual"
        End Get
    End Property

    ''' <summary>
    ''' Debtor's last name, same pattern as the other last-name fields.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to clear.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.DebtorLastName
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.DebtorLastName, value, "DebtorLastName")
            If Changed = True Then
                RaisePropertyChanged("DebtorLastName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DebtorLastName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtorLastName_Label As String
        Get
            DebtorLastName_Label = ""
            If Me.UserGetLabelDsc("DebtorLastName", DebtorLastName_Label) = False Then
                DebtorLastName_Label = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return DebtorLastName_Label
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    DebtorLastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    DebtorLastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty last name.
                            If DebtorLastName = "" Then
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

    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            ' Shares the "LastName" key with BookerLastName and PupilLastName.
            DebtorLastName_ToolTip = Me.UserDefinedToolTip("LastName")
            If DebtorLastName_ToolTip = "" Then DebtorLastName_ToolTip = "Enter LastName"
        End Get
    End Property

    ''' <summary>
    ''' Debtor's title, 10 characters on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorTitle
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Null assignments are ignored; assign "" to clear.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.DebtorTitle
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.DebtorTitle, value, "DebtorTitle")
            If Changed = True Then
                RaisePropertyChanged("DebtorTitle")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DebtorTitle", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtorTitle_Label As String
        Get
            DebtorTitle_Label = ""
            If Me.UserGetLabelDsc("DebtorTitle", DebtorTitle_Label) = False Then
                DebtorTitle_Label = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            End If
            Return DebtorTitle_Label
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    DebtorTitle_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    DebtorTitle_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty title.
                            If DebtorTitle = "" Then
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

    Public ReadOnly Property DebtorTitle_ToolTip As String
        Get
            ' Shares the "Title" key with BookerTitle.
            DebtorTitle_ToolTip = Me.UserDefinedToolTip("Title")
            If DebtorTitle_ToolTip = "" Then DebtorTitle_ToolTip = "Enter Title"
        End Get
    End Property

    ''' <summary>
    ''' Display text for EndDate, built like ApplicationDateTime_Formatted and refreshed because the
    ''' EndDate setter raises this name.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            EndDate_Formatted = ""
            ' A True result from the hook returns the variable as it stands after the call,
            ' skipping the fallback format.
            If Me.UserGetFormattedValue("EndDate", EndDate_Formatted) = False Then
                ' Same two-digit day, culture month abbreviation and two-digit year format as the
                ' other date fields.
                EndDate_Formatted = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return EndDate_Formatted
        End Get
    End Property

    ''' <summary>
    ''' Event end date, declared against tblEvent while several fields above are declared against
    ''' tblEventDelegate or tblContact.
    ''' </summary>
    <VSEditor("tblEvent", "EndDate")>
    Public Property EndDate As Date
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EndDate
            Else
                ' With no model, Nothing becomes the Date default, which EndDate_Visible treats as
                ' unset.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            ' Assignments with no model are dropped silently.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date = ItemModel.EndDate
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.EndDate, value, "EndDate")
            If Changed = True Then
                RaisePropertyChanged("EndDate")
                ' Notified with EndDate so bound formatted text stays in step with the date.
                RaisePropertyChanged("EndDate_Formatted")
            End If
            ' Flags are set even when the date did not change.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("EndDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            EndDate_Label = ""
            If Me.UserGetLabelDsc("EndDate", EndDate_Label) = False Then
                EndDate_Label = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return EndDate_Label
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    EndDate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    EndDate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides an EndDate equal to the Date default.
                            If EndDate = Nothing Then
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

    Public ReadOnly Property EndDate_ToolTip As String
        Get
            EndDate_ToolTip = Me.UserDefinedToolTip("EndDate")
            ' Tooltip key "EndDate" with "Enter EndDate" as the fallback.
            If EndDate_ToolTip = "" Then EndDate_ToolTip = "Enter EndDate"
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid on the event-delegate record; with no model the getter's Nothing becomes
    ''' the Guid default value.
    ''' </summary>
    <VSEditor("tblEventDelegate", "EventDelegate")>
    Public Property EventDelegate As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventDelegate
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Guid cannot be Nothing, so only the missing-model check guards this setter.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid = ItemModel.EventDelegate
            ' The write and change tracking go through ChangePropertyValue as elsewhere; no
            ' companion property is notified.
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.EventDelegate, value, "EventDelegate")
            If Changed = True Then
                RaisePropertyChanged("EventDelegate")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("EventDelegate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property EventDelegate_Label As String
        Get
            EventDelegate_Label = ""
            If Me.UserGetLabelDsc("EventDelegate", EventDelegate_Label) = False Then
                EventDelegate_Label = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return EventDelegate_Label
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    EventDelegate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    EventDelegate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under UseDefault the field is always shown, since the inner Select has only
                    ' a Case Else and the value is never tested.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ToolTip As String
        Get
            ' Tooltip key is the property name; the fallback is "Enter EventDelegate".
            EventDelegate_ToolTip = Me.UserDefinedToolTip("EventDelegate")
            If EventDelegate_ToolTip = "" Then EventDelegate_ToolTip = "Enter EventDelegate"
        End Get
    End Property

    ''' <summary>
    ''' Event description text from tblEvent, 100 characters on the attribute.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public Property EventDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(EventDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to clear.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.EventDsc
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.EventDsc, value, "EventDsc")
            If Changed = True Then
                RaisePropertyChanged("EventDsc")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("EventDsc", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property EventDsc_Label As String
        Get
            EventDsc_Label = ""
            If Me.UserGetLabelDsc("EventDsc", EventDsc_Label) = False Then
                ' The English text given to the language lookup is "Event", not a longer
                ' description.
                EventDsc_Label = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If
            Return EventDsc_Label
        End Get
    End Property

    Public ReadOnly Property EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    EventDsc_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    EventDsc_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty description.
                            If EventDsc = "" Then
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

    Public ReadOnly Property EventDsc_ToolTip As String
        Get
            EventDsc_ToolTip = Me.UserDefinedToolTip("EventDsc")
            If EventDsc_ToolTip = "" Then EventDsc_ToolTip = "Enter EventDsc"
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid from tblEvent, handled like EventDelegate.
    ''' </summary>
    <VSEditor("tblEvent", "EventID")>
    Public Property EventID As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Only a missing model stops this setter.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid = ItemModel.EventID
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.EventID, value, "EventID")
            If Changed = True Then
                RaisePropertyChanged("EventID")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("EventID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            EventID_Label = ""
            If Me.UserGetLabelDsc("EventID", EventID_Label) = False Then
                EventID_Label = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return EventID_Label
        End Get
    End Property

    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    EventID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    EventID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Shown in every view mode under UseDefault, including read-only, whatever the
                    ' Guid value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_ToolTip As String
        Get
            ' Tooltip key "EventID" with "Enter EventID" as the fallback.
            EventID_ToolTip = Me.UserDefinedToolTip("EventID")
            If EventID_ToolTip = "" Then EventID_ToolTip = "Enter EventID"
        End Get
    End Property

    ''' <summary>
    ''' Single-character status text on the event record (MaxLength 1 on the attribute).
    ''' </summary>
    <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
    Public Property EventStatus As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(EventStatus Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventStatus
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to clear the status.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.EventStatus
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.EventStatus, value, "EventStatus")
            If Changed = True Then
                RaisePropertyChanged("EventStatus")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("EventStatus", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property EventStatus_Label As String
        Get
            EventStatus_Label = ""
            If Me.UserGetLabelDsc("EventStatus", EventStatus_Label) = False Then
                EventStatus_Label = XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
            End If
            Return EventStatus_Label
        End Get
    End Property

    Public ReadOnly Property EventStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    EventStatus_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    EventStatus_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty status.
                            If EventStatus = "" Then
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

    Public ReadOnly Property EventStatus_ToolTip As String
        Get
            EventStatus_ToolTip = Me.UserDefinedToolTip("EventStatus")
            If EventStatus_ToolTip = "" Then EventStatus_ToolTip = "Enter EventStatus"
        End Get
    End Property

    ''' <summary>
    ''' Pupil's first name, same pattern as the other first-name fields.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to clear.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.PupilFirstName
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName")
            If Changed = True Then
                RaisePropertyChanged("PupilFirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("PupilFirstName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            PupilFirstName_Label = ""
            If Me.UserGetLabelDsc("PupilFirstName", PupilFirstName_Label) = False Then
                PupilFirstName_Label = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return PupilFirstName_Label
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    PupilFirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    PupilFirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty first name.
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
            ' Shares the "FirstName" key with the Booker and Debtor first names.
            PupilFirstName_ToolTip = Me.UserDefinedToolTip("FirstName")
            If PupilFirstName_ToolTip = "" Then PupilFirstName_ToolTip = "Enter FirstName"
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid on the event-delegate record, handled like Booker and Debtor with its own
    ''' checked toggle.
    ''' </summary>
    <VSEditor("tblEventDelegate", "PupilID")>
    Public Property PupilID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so PupilID_IsChecked reads True in the
            ' designer.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Nothing is accepted and clears the value, which PupilID_IsChecked relies on.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid? = ItemModel.PupilID
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.PupilID, value, "PupilID")
            If Changed = True Then
                RaisePropertyChanged("PupilID")
                ' Visibility depends on HasValue in read-only mode, so it is notified with every
                ' change.
                RaisePropertyChanged("PupilID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("PupilID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            PupilID_Label = ""
            If Me.UserGetLabelDsc("PupilID", PupilID_Label) = False Then
                PupilID_Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return PupilID_Label
        End Get
    End Property

    ''' <summary>
    ''' Toggle bound to whether PupilID holds a value.
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = PupilID.HasValue
            ' Unchecking routes Nothing through the PupilID setter, so the model write,
            ' notifications and modified flags all happen there; checking assigns nothing.
            If value = False Then
                PupilID = Nothing
            End If
            ' Raised for both True and False, after any clearing has completed.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    PupilID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    PupilID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' A PupilID without a value is hidden in read-only mode.
                            If PupilID.HasValue = False Then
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
            ' Tooltip key "PupilID" with "Enter PupilID" as the fallback.
            PupilID_ToolTip = Me.UserDefinedToolTip("PupilID")
            If PupilID_ToolTip = "" Then PupilID_ToolTip = "Enter PupilID"
        End Get
    End Property

    ''' <summary>
    ''' Pupil's last name, same pattern as the other last-name fields.
    ''' </summary>
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to clear.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.PupilLastName
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName")
            If Changed = True Then
                RaisePropertyChanged("PupilLastName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("PupilLastName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            PupilLastName_Label = ""
            If Me.UserGetLabelDsc("PupilLastName", PupilLastName_Label) = False Then
                PupilLastName_Label = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return PupilLastName_Label
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    PupilLastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    PupilLastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty last name.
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
            ' Shares the "LastName" key with the Booker and Debtor last names.
            PupilLastName_ToolTip = Me.UserDefinedToolTip("LastName")
            If PupilLastName_ToolTip = "" Then PupilLastName_ToolTip = "Enter LastName"
        End Get
    End Property

    ''' <summary>
    ''' Display text for StartDate, refreshed because the StartDate setter raises this name.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            StartDate_Formatted = ""
            If Me.UserGetFormattedValue("StartDate", StartDate_Formatted) = False Then
                ' Same fallback format as EndDate, so both dates of an event render consistently
                ' under one UI culture.
                StartDate_Formatted = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return StartDate_Formatted
        End Get
    End Property

    ''' <summary>
    ''' Event start date from tblEvent; nothing here checks it against EndDate.
    ''' </summary>
    <VSEditor("tblEvent", "StartDate")>
    Public Property StartDate As Date
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            ' Assignments with no model are dropped silently.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Date = ItemModel.StartDate
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.StartDate, value, "StartDate")
            If Changed = True Then
                RaisePropertyChanged("StartDate")
                ' Notified with StartDate so the formatted text refreshes.
                RaisePropertyChanged("StartDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("StartDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            StartDate_Label = ""
            If Me.UserGetLabelDsc("StartDate", StartDate_Label) = False Then
                StartDate_Label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return StartDate_Label
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    StartDate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    StartDate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a StartDate equal to the Date default.
                            If StartDate = Nothing Then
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
            StartDate_ToolTip = Me.UserDefinedToolTip("StartDate")
            ' Tooltip key "StartDate" with "Enter StartDate" as the fallback.
            If StartDate_ToolTip = "" Then StartDate_ToolTip = "Enter StartDate"
        End Get
    End Property

    ''' <summary>
    ''' Single-character status on the event-delegate record, separate from EventStatus on the event
    ''' record.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(Status Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to clear.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.Status
            Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.Status, value, "Status")
            If Changed = True Then
                RaisePropertyChanged("Status")
            End If
            ' Flags are set even when the status did not change.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Status", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Status_Label = ""
            If Me.UserGetLabelDsc("Status", Status_Label) = False Then
                Status_Label = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return Status_Label
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Status_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Status_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Readonly
                            ' Read-only mode hides a null or empty status.
                            If Status = "" Then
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

    Public ReadOnly Property Status_ToolTip As String
        Get
            Status_ToolTip = Me.UserDefinedToolTip("Status")
            ' Tooltip key "Status" with "Enter Status" as the fallback.
            If Status_ToolTip = "" Then Status_ToolTip = "Enter Status"
        End Get
    End Property

#End Region 'Auto-Gen Properties


#Region "Parent Overrides"
    ''' <summary>
    ''' This Property points to the Parent UpdateableVIEW-MODEL (that implements ParentViewModels.IUpdateable) - where the Children 
    ''' are defined in a collection, this is always the collection's Parent ViewMode.
    ''' e.g. if the structure is XXXViewModel has XXXCollection, the XXXViewMode is returned for items in the XXXCollection.
    ''' NOTE: This function is key to calling Functions and Database Updates
    ''' e.g. Client.LoadContact (where the contact collection is a child of client)
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' Returns Nothing when no collection is attached, instead of dereferencing a null
            ' collection; otherwise the collection supplies the parent.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property


    ''' <summary>
    ''' This Property points to the Parent container VIEW-MODEL (that implements Tortenix.Core.ViewModels.IContainer) - where the Children 
    ''' are defined in a collection, this is always the collection's Parent ViewModel .
    ''' e.g. if the structure is XXXViewModel has XXXCollection, the XXXViewModel is returned for items in the XXXCollection.
    ''' NOTE: This function is key to calling Functions and Database Updates
    ''' e.g. Client.LoadContact (where the contact collection is a child of client)
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            ' Same guard as ParentUpdateableViewModel, delegating to the collection for the
            ' container parent.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region 'Parent Overrides

#Region "Constructors"

    ''' <summary>
    ''' Links the item to its collection and optionally registers it there, then initialises it; the
    ''' Attached value stored here controls whether later edits flag the collection.
    ''' </summary>
    Public Sub New(ParentCollection As EventDelegate_SelectByContactViewModelCollection, Attach As Boolean)
        ' The base constructor runs before any base members below are assigned.
        MyBase.New()
        ' In design mode neither the collection nor Attached is assigned, so both keep whatever
        ' the base class leaves them as.
        If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
            ' Assigned first because Me.ParentCollection reads ParentListCollection on the next
            ' lines.
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attach True adds this item to the collection's VmList at once; Attach False gives a
            ' free-standing item that still reaches its parents through the collection but does
            ' not mark it modified on edits.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)

        End If

        ' Runs in both modes, before InitialiseViewModel and DefineMenuToolBar, so both see
        ' ItemTypeDsc already set.
        Me.ItemTypeDsc = "EventDelegate_SelectByContacts"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Builds a new instance on every read; in design mode the constructor ignores the collection
    ''' and Attach arguments, but outside design mode each read would add the item to a fresh
    ''' collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property EventDelegate_SelectByContactViewModel_DesignMode() As EventDelegate_SelectByContactViewModel
        Get
            Dim VM As New EventDelegate_SelectByContactViewModel(New EventDelegate_SelectByContactViewModelCollection, True)
            Dim newItemModel As New EventDelegate_SelectByContactModel
            ' Gives the item an empty model so ItemModel is not Nothing; in design mode the value
            ' getters still return their fixed values before reaching it.
            VM.ItemModelBase = newItemModel
            Return VM
        End Get

    End Property
#End Region


End Class

' Wraps one SMS log record so the UI can bind to its fields, exposing each field as a value
' property with matching Label, Visible and ToolTip properties. Getters read straight from
' ItemModel, returning placeholder values in design mode and type defaults when no model is
' loaded. Setters write into ItemModel through ChangePropertyValue, raise change notifications,
' then flag the model, this item and, when attached, the parent collection as modified before
' calling PropertyModified with the prior value. Label and tooltip text come first from
' user-defined overrides, otherwise from XperiosLanguage with an English default, and visibility
' asks UserCodeCheckVisibility before applying view-mode rules. The constructor must link the item
' to its collection before RootViewModel or the setters' collection flagging can work.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

''' <summary>
''' Each instance stands for one row held by a ContactActivity_SMSLogViewModelCollection; the shared
''' members used throughout, such as ChangePropertyValue, Modified, Attached and ViewMode, come from
''' ListItemBaseViewModel.
''' </summary>
Public Class ContactActivity_SMSLogViewModel
    Inherits ListItemBaseViewModel

#Region " Parent Collection Object "

    ''' <summary>
    ''' Exposes the base ParentListCollection as the SMS-log collection type; it stays Nothing for
    ''' an item built in design mode, because the constructor skips the assignment there.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ContactActivity_SMSLogViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

#End Region

#Region " Item Model "

    ''' <summary>
    ''' Typed view of ItemModelBase that every field property reads and writes through; each field
    ''' getter and setter checks it for Nothing first, so an item without a model reads as empty and
    ''' silently ignores edits.
    ''' </summary>
    Public Property ItemModel() As ContactActivity_SMSLogModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As ContactActivity_SMSLogModel)
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#Region " ViewModel Properties "

#Region " Contact (String) "

    <VSEditor("", "Contact", MaxLength:=61)>
    Public Property Contact() As String
        Get
            ' The design-mode placeholder lets a designer render the binding without a loaded
            ' model or a parent collection, neither of which exists in that mode.
            If Bootstrapper.IsDesignMode Then Return "(Contact Value)"
            ' With no model the getter returns Nothing, which the View-mode visibility check below
            ' treats the same as an empty contact.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Contact
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is dropped before anything else happens, so no notification,
            ' modified flag or PropertyModified call follows; a string field can only be cleared
            ' by assigning an empty string.
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            ' The previous value is captured before ChangePropertyValue runs, because after that
            ' call the model already holds the new value and PropertyModified needs what the field
            ' held before the edit.
            Dim oldValue = Me.ItemModel.Contact
            ' PropertyChanged is raised only when ChangePropertyValue reports a change, yet the
            ' three modified flags below are set on every assignment that gets past the guards,
            ' including one that repeats the current value.
            If Me.ChangePropertyValue(Me.ItemModel.Contact, value, "Contact") Then Me.RaisePropertyChanged("Contact")
            Me.ItemModel.MarkAsModified()
            ' Only an attached item flags its parent collection; an item created with Attach set
            ' to False keeps its changes on itself and its model, and the collection's Modified
            ' state is left untouched.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Contact", oldValue, True)
        End Set
    End Property

#Region " Label "

    ''' <summary>
    ''' Label text has two sources in fixed order, and the same shape is repeated for every field
    ''' below.
    ''' </summary>
    Public ReadOnly Property Contact_Label() As String
        Get
            Dim res As String = ""
            ' UserGetLabelDsc fills res through its second argument and returns True when a
            ' user-defined label exists; only when it returns False is the localised string keyed
            ' by the field name used, with the English text as its default.
            If Me.UserGetLabelDsc("Contact", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("Contact", "Contact")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Contact_Visible() As Boolean
        Get
            ' Visibility resolves in two stages: an explicit Hide or Show from user code wins
            ' outright, only Notspecified falls through to the view-mode rule, and any other value
            ' of the enum hides the field.
            Select Case Me.UserCodeCheckVisibility("Contact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' In View mode an empty contact hides the field; VB string equality
                            ' treats Nothing as equal to an empty string, so a Nothing contact
                            ' from a missing model is hidden too, while every editing mode shows
                            ' the field so it can be filled in.
                            Return If(Me.Contact = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property Contact_ToolTip() As String
        Get
            ' UserDefinedToolTip is consulted first; the comparison with an empty string also
            ' catches a Nothing result, and in either case the localised tooltip keyed by the
            ' field name plus "_ToolTip" is used.
            Dim res As String = Me.UserDefinedToolTip("Contact")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("Contact_ToolTip", "Enter Contact")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " ContactActivity (Guid) "

    <VSEditor("tblContactActivity", "ContactActivity")>
    Public Property ContactActivity() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing from a Guid property yields the Guid default value, so a missing
            ' model reads as an unset activity link rather than raising an error.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ContactActivity
        End Get
        Set(ByVal value As Guid)
            ' Guid is a value type, so unlike the string setters there is no guard on the incoming
            ' value; only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.ContactActivity
            ' The change notification names the property exactly as bindings see it, so renaming
            ' the property without changing this string would leave bound controls stale.
            If Me.ChangePropertyValue(Me.ItemModel.ContactActivity, value, "ContactActivity") Then Me.RaisePropertyChanged("ContactActivity")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ContactActivity", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property ContactActivity_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("ContactActivity", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property ContactActivity_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Notspecified branch returns True for every view mode, so an unset
                    ' activity link is still displayed in View mode, unlike the string, integer
                    ' and date fields that hide empty values.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property ContactActivity_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("ContactActivity")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("ContactActivity_ToolTip", "Enter Contact Activity")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " ContactActivityType (Integer) "

    <VSEditor("tblContactActivity", "ContactActivityType")>
    Public Property ContactActivityType() As Integer
        Get
            ' The design-mode sample of 1 is non-zero, so it would pass the View-mode emptiness
            ' check below and the field renders in a designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing model reads as 0, the Integer default, which the View-mode rule counts as
            ' empty.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ContactActivityType
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.ContactActivityType
            ' Integers pass straight through to ChangePropertyValue without any range check; any
            ' Integer, including zero or a negative value, is stored as given.
            If Me.ChangePropertyValue(Me.ItemModel.ContactActivityType, value, "ContactActivityType") Then Me.RaisePropertyChanged("ContactActivityType")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ContactActivityType", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property ContactActivityType_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("ContactActivityType", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("ContactActivityType", "Contact Activity Type")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property ContactActivityType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' Zero is the only value treated as empty: a type of 0 is hidden in
                            ' View mode, while 1, 2 or any negative value is shown.
                            Return If(Me.ContactActivityType = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property ContactActivityType_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("ContactActivityType")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("ContactActivityType_ToolTip", "Enter Contact Activity Type")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " ContactID (Guid) "

    <VSEditor("tblContactActivityItem", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing Then Return Nothing
            ' ContactID and TelNo name tblContactActivityItem in their editor attribute, while the
            ' activity-level fields name tblContactActivity, so these two are the per-recipient
            ' values of the log row.
            Return Me.ItemModel.ContactID
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.ContactID
            If Me.ChangePropertyValue(Me.ItemModel.ContactID, value, "ContactID") Then Me.RaisePropertyChanged("ContactID")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ContactID", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("ContactID", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with ContactActivity, no emptiness test applies under Notspecified, so
                    ' the contact link is shown in View mode even when it holds the Guid default.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("ContactID")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " DateStamp (DateTime) "

    Public ReadOnly Property DateStamp_Formatted() As String
        Get
            Dim res As String = ""
            ' A user formatter gets the first chance through the res argument; only when
            ' UserGetFormattedValue returns False is the built-in format applied.
            If Me.UserGetFormattedValue("DateStamp", res) Then
                Return res
            Else
                ' The built-in format renders a two-digit day, the abbreviated month name and a
                ' two-digit year using the current UI culture, so the month text follows the
                ' interface language; with no model it formats DateTime's minimum value rather
                ' than returning an empty string.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateStamp)
            End If
        End Get
    End Property

    <VSEditor("tblContactActivity", "DateStamp")>
    Public Property DateStamp() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing model yields DateTime.MinValue, the DateTime default and the value the
            ' View-mode check below compares against.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.DateStamp
        End Get
        Set(ByVal value As DateTime)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.DateStamp
            ' Both the raw and the formatted property names are raised, because
            ' DateStamp_Formatted has no setter of its own and bindings to it would otherwise keep
            ' showing the old date.
            If Me.ChangePropertyValue(Me.ItemModel.DateStamp, value, "DateStamp") Then
                Me.RaisePropertyChanged("DateStamp")
                Me.RaisePropertyChanged("DateStamp_Formatted")
            End If
            ' As in the other setters, the model is flagged before this item, and the parent
            ' collection only when attached, whether or not the date actually changed.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("DateStamp", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property DateStamp_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("DateStamp", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property DateStamp_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateStamp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' Comparing with Nothing compares with DateTime.MinValue, so only an
                            ' unset date is hidden in View mode; any real timestamp, however old,
                            ' is shown.
                            Return If(Me.DateStamp = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property DateStamp_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("DateStamp")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("DateStamp_ToolTip", "Enter Date Stamp")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " NoOfMessageCredits (Integer) "

    <VSEditor("tblContactActivity", "NoOfMessageCredits")>
    Public Property NoOfMessageCredits() As Integer
        Get
            ' The design-mode credit count of 1 is non-zero, so the sample survives the View-mode
            ' rule that hides zero counts.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.NoOfMessageCredits
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.NoOfMessageCredits
            ' No range check guards the credit count; negative or zero values reach the model
            ' unchanged.
            If Me.ChangePropertyValue(Me.ItemModel.NoOfMessageCredits, value, "NoOfMessageCredits") Then Me.RaisePropertyChanged("NoOfMessageCredits")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("NoOfMessageCredits", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property NoOfMessageCredits_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("NoOfMessageCredits", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("NoOfMessageCredits", "No Of Message Credits")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property NoOfMessageCredits_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("NoOfMessageCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' A credit count of 0 hides the field in View mode, a count of 2 shows
                            ' it, and a negative count is also shown because only exact zero
                            ' counts as empty.
                            Return If(Me.NoOfMessageCredits = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property NoOfMessageCredits_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("NoOfMessageCredits")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("NoOfMessageCredits_ToolTip", "Enter No Of Message Credits")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " PlainContent (String) "

    ''' <summary>
    ''' MaxLength 10000 appears only on the attribute; the setter below neither truncates nor
    ''' rejects longer text.
    ''' </summary>
    <VSEditor("tblContactActivity", "PlainContent", MaxLength:=10000)>
    Public Property PlainContent() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PlainContent Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.PlainContent
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored here as for every string field, so message text can be emptied
            ' only with an empty string, which then hides the field in View mode.
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.PlainContent
            If Me.ChangePropertyValue(Me.ItemModel.PlainContent, value, "PlainContent") Then Me.RaisePropertyChanged("PlainContent")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("PlainContent", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property PlainContent_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("PlainContent", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("PlainContent", "Plain Content")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property PlainContent_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PlainContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' Message text that is empty or Nothing hides the field in View mode;
                            ' a single space is a non-empty string and keeps it visible.
                            Return If(Me.PlainContent = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property PlainContent_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("PlainContent")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("PlainContent_ToolTip", "Enter Plain Content")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " ProviderMessageID (String) "

    <VSEditor("tblContactActivity", "ProviderMessageID", MaxLength:=100)>
    Public Property ProviderMessageID() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ProviderMessageID Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            ' Reads the identifier stored on the model; nothing in this getter assigns or
            ' generates one.
            Return Me.ItemModel.ProviderMessageID
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.ProviderMessageID
            ' The identifier is stored as given; the 100-character limit on the attribute is not
            ' enforced by this setter.
            If Me.ChangePropertyValue(Me.ItemModel.ProviderMessageID, value, "ProviderMessageID") Then Me.RaisePropertyChanged("ProviderMessageID")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ProviderMessageID", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property ProviderMessageID_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("ProviderMessageID", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("ProviderMessageID", "Provider Message ID")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property ProviderMessageID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProviderMessageID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' An empty or Nothing identifier hides the field in View mode, so rows
                            ' without a stored identifier show no empty box for it.
                            Return If(Me.ProviderMessageID = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property ProviderMessageID_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("ProviderMessageID")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("ProviderMessageID_ToolTip", "Enter Provider Message ID")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " Sender (String) "

    ''' <summary>
    ''' Sender, like Contact, passes an empty first argument to VSEditor where most other fields
    ''' name a table, and both carry a MaxLength of 61.
    ''' </summary>
    <VSEditor("", "Sender", MaxLength:=61)>
    Public Property Sender() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Sender Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Sender
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Sender
            ' Same write path as Contact: notification only on a reported change, modified flags
            ' on every non-Nothing assignment while a model is present.
            If Me.ChangePropertyValue(Me.ItemModel.Sender, value, "Sender") Then Me.RaisePropertyChanged("Sender")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Sender", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property Sender_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("Sender", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("Sender", "Sender")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Sender_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Sender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' An empty or Nothing sender hides the field in View mode; all other
                            ' modes always show it.
                            Return If(Me.Sender = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property Sender_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("Sender")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("Sender_ToolTip", "Enter Sender")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " SubstitutionTags (String) "

    <VSEditor("tblContactActivity", "SubstitutionTags", MaxLength:=10000)>
    Public Property SubstitutionTags() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubstitutionTags Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            ' The tag text is returned exactly as the model holds it; no parsing or substitution
            ' happens in this view model.
            Return Me.ItemModel.SubstitutionTags
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.SubstitutionTags
            ' Tags are stored as one string up to the 10000 length declared on the attribute, with
            ' no length or format check in the setter.
            If Me.ChangePropertyValue(Me.ItemModel.SubstitutionTags, value, "SubstitutionTags") Then Me.RaisePropertyChanged("SubstitutionTags")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("SubstitutionTags", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property SubstitutionTags_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("SubstitutionTags", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property SubstitutionTags_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubstitutionTags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' An empty or Nothing tag string hides the field in View mode, so rows
                            ' without substitution tags show no empty box for them.
                            Return If(Me.SubstitutionTags = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property SubstitutionTags_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("SubstitutionTags")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("SubstitutionTags_ToolTip", "Enter Substitution Tags")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " TelNo (String) "

    <VSEditor("tblContactActivityItem", "TelNo", MaxLength:=512)>
    Public Property TelNo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ToAddress Value)"
            If Me.ItemModel Is Nothing Then Return Nothing
            ' The number is returned as stored; the 512 length on the attribute is the only limit
            ' declared, and the setter does not enforce it.
            Return Me.ItemModel.TelNo
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.TelNo
            ' The telephone number passes through unvalidated; any non-Nothing string, including
            ' one with spaces or letters, reaches the model.
            If Me.ChangePropertyValue(Me.ItemModel.TelNo, value, "TelNo") Then Me.RaisePropertyChanged("TelNo")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("TelNo", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property TelNo_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("TelNo", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("TelNo", "Tel No")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property TelNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenViewModeEnum.View
                            ' An empty or Nothing number hides the field in View mode, while edit
                            ' modes always show it for entry.
                            Return If(Me.TelNo = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property TelNo_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("ToAddress")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("TelNo_ToolTip", "Enter Tel No")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#Region " UserID (Guid) "

    <VSEditor("tblContactActivity", "UserID")>
    Public Property UserID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing Then Return Nothing
            ' A missing model reads as the Guid default, the same as ContactActivity and
            ' ContactID.
            Return Me.ItemModel.UserID
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.UserID
            ' Like the other Guid fields, the value is written without a Nothing check because a
            ' Guid can never be Nothing on entry.
            If Me.ChangePropertyValue(Me.ItemModel.UserID, value, "UserID") Then Me.RaisePropertyChanged("UserID")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("UserID", oldValue, True)
        End Set
    End Property

#Region " Label "

    Public ReadOnly Property UserID_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("UserID", res) Then
                Return res
            Else
                Return XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property UserID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Notspecified branch shows UserID in every mode, so only user code
                    ' returning Hide can remove it.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property

#End Region

#Region " ToolTip "

    Public ReadOnly Property UserID_ToolTip() As String
        Get
            Dim res As String = Me.UserDefinedToolTip("UserID")
            If res = "" Then
                res = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
            End If
            Return res
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Overides "

    ''' <summary>
    ''' Delegates to the parent collection's root, so changes here reach the root only through that
    ''' collection; an item without a collection, such as one built in design mode, returns Nothing
    ''' and callers must allow for that.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region " Constructor "

    Public Sub New(ByVal ParentCollection As ContactActivity_SMSLogViewModelCollection, ByVal Attach As Boolean)
        ' Parent, attachment and list registration are set up only outside design mode; in design
        ' mode the item has no collection and Attached keeps its default.
        If Not Bootstrapper.IsDesignMode Then
            ' ParentListCollection must be assigned before the Attach branch, because
            ' ParentCollection reads it to reach VmList; passing Nothing with Attach set to True
            ' fails there with a NullReferenceException.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' Adding to VmList makes the item a member of the collection's list; a detached
                ' item exists without appearing there and never flags the collection modified from
                ' its setters.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The item type description is set in every mode, design mode included, before
        ' InitialiseViewModel runs.
        Me.ItemTypeDsc = "ContactActivity_SMSLogs"
        Me.InitialiseViewModel()
    End Sub

#End Region

End Class

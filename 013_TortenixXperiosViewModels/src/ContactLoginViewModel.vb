' Presents one contact-login record to the UI and saves changes to it. The editable values
' (contact ID, login ID, date stamp, IPv4 and IPv6 text, platform name) are read from and written
' to ItemModel. A long run of read-only ContactID_ members passes through details of the linked
' contact from the ContactID_ContactLK lookup. Each value has companion members named _Label and
' _Visible, and in places _ToolTip or _Formatted; these first consult the base class's user-code
' hooks and otherwise fall back to language strings, view-mode rules or fixed formats. Setters
' route through ChangePropertyValue, raise notifications and flag the model, the item and, when
' attached, the parent collection as modified. GetItemAsync fetches the model through
' ContactLoginProxy between the before and after hooks and then clears Modified; SaveDataAsync
' chains the before-update hook, the proxy update and the after-update hook, and stops at the
' first failure.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.ComponentModel

Partial Public Class ContactLoginViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Slot for a lookup view model of type LKContactViewModel, tied to ContactID. The members
    ''' below reach contact details through ContactID_ContactLK rather than by reading this field,
    ''' so giving it a value does not by itself change what those members return.
    ''' </summary>
    Private m_ContactID_ContactLK As LKContactViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing when the constructor got no
    ''' collection. That is why RootViewModel and GetItemAsync test it for Nothing, and why the
    ''' setters use it only when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ContactLoginViewModelCollection
        Get
            ' The base field is returned as ContactLoginViewModelCollection. Code that needs
            ' RootViewModel, VMList or the collection's Modified flag goes through this property
            ' rather than the base field.
            Return Me.ParentListCollection
        End Get
    End Property

    ' Base item model
    Public Property ItemModel() As Models.ContactLoginModel
        Get
            ' Typed view of the base ItemModelBase. Every editable property below reads and writes
            ' through it. A Nothing result means no record is loaded, which is the test
            ' EnsureItemLoadedAsync makes before deciding whether to fetch.
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As Models.ContactLoginModel)
            ' Replaces the model without raising any property notification and without touching
            ' Modified. Bindings to the field properties do not refresh on their own after this
            ' assignment, and GetItemAsync clears Modified itself after installing a fetched
            ' model.
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute names the table and column behind the property. The getter and setter below do
    ''' not read it, so renaming the column here has no effect on how the value is fetched or stored
    ''' by this class.
    ''' </summary>
    <VSEditor("tblContactLogin", "ContactID")>
    Public Property ContactID() As System.Guid
        Get
            'Default design value
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With no model loaded the getter takes the Else branch. Nothing converted to a Guid
            ' is Guid.Empty, so an unloaded item and a record whose ContactID really is Guid.Empty
            ' read the same to callers.
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ContactID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid)
            ' An assignment made before a model is loaded is dropped without error. No
            ' notification is raised, no modified flag is set and PropertyModified is not called
            ' for it.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs. PropertyModified at
                ' the end then receives the value the model held before this assignment, even
                ' though ChangePropertyValue runs in between.
                Dim CurrentValue As System.Guid = Me.ItemModel.ContactID
                ' ChangePropertyValue receives the model's current value, the new value and the
                ' property name, and notifications are raised only when it returns True.
                ' ContactID_ContactIDLK is notified along with ContactID so that bindings on the
                ' contact lookup refresh together with the raw ID.
                If Me.ChangePropertyValue(Me.ItemModel.ContactID, value, "ContactID") Then
                    Me.RaisePropertyChanged("ContactID")
                    Me.RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                ' The modified marking sits outside the If, so it runs even when
                ' ChangePropertyValue returns False. Assigning the Guid the model already holds
                ' still marks the model, the item and, if attached, the collection as modified,
                ' and still calls PropertyModified.
                Me.ItemModel.MarkAsModified()
                ' Only attached items push the dirty state up to their collection. An unattached
                ' item may have been built with no collection at all, and this guard keeps the
                ' setter from dereferencing ParentCollection in that case.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Called last, once all the flags are set, with the property name, the value
                ' captured before the change and True.
                Me.PropertyModified("ContactID", CurrentValue, True)
            End If
        End Set
    End Property

    '[Begin ContactID DefaultProperty]
    ''' <summary>
    ''' Provides label for the ContactID property.
    ''' </summary>
    Public ReadOnly Property ContactID_Label() As String
        Get
            ' Label lookup order: UserGetLabelDsc has the first say. When it returns True,
            ' whatever it left in LabelText is used as is, including an empty string. Otherwise
            ' XperiosLanguage.GetLanguageString is asked for key ContactID, with the English text
            ' as its second argument. Changing the key changes which language entry applies.
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether ContactID is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            ' Visibility is resolved in two steps. The user-code hook decides first: Hide gives
            ' False and Show gives True. Only Notspecified falls through to the view-mode rule,
            ' and any other value of the enum yields False.
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' For ContactID both view-mode branches return True. With no user-code
                    ' decision the field therefore shows in list view and in every other view mode
                    ' alike, whatever the ID holds.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Provides the tooltip for the ContactID property.
    ''' </summary>
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            ' A non-empty user-defined tooltip wins. Visual Basic's = treats Nothing as equal to
            ' "", so a Nothing result from UserDefinedToolTip also falls back to the language
            ' string keyed ContactID_ToolTip.
            Dim TooltipText As String = Me.UserDefinedToolTip("ContactID")
            If TooltipText = "" Then
                TooltipText = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return TooltipText
        End Get
    End Property
    '[End ContactID DefaultProperty]


    <VSEditor("tblContactLogin", "ContactLogin")>
    Public Property ContactLogin() As System.Guid
        Get
            'Default design value
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' ContactLogin is the record key. The parameterless GetItemAsync passes it to the ID
            ' overload to fetch this record again. Without a model it reads as Guid.Empty, the
            ' Guid value of Nothing.
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ContactLogin
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid)
            ' Follows the same guarded update as ContactID, but raises only the ContactLogin
            ' notification. As in that setter, the model, item and attached collection are marked
            ' modified whether or not the value differed.
            If Me.ItemModel IsNot Nothing Then
                Dim CurrentValue As System.Guid = Me.ItemModel.ContactLogin
                If Me.ChangePropertyValue(Me.ItemModel.ContactLogin, value, "ContactLogin") Then
                    Me.RaisePropertyChanged("ContactLogin")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified gets the key value the model held before the assignment. A
                ' handler can therefore compare it with the new ContactLogin to see which record
                ' identity was replaced.
                Me.PropertyModified("ContactLogin", CurrentValue, True)
            End If
        End Set
    End Property

    '[Begin ContactLogin DefaultProperty]
    ''' <summary>
    ''' Provides label for the ContactLogin property.
    ''' </summary>
    Public ReadOnly Property ContactLogin_Label() As String
        Get
            Dim LabelText As String = ""
            ' Same two-step label order as ContactID_Label. Here the hook key and the language key
            ' are both ContactLogin.
            If Me.UserGetLabelDsc("ContactLogin", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("ContactLogin", "Contact Login")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether ContactLogin is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactLogin_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactLogin")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As for ContactID, both branches return True, so with no user-code rule the
                    ' login key stays visible in list view even when it is Guid.Empty.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Provides the tooltip for the ContactLogin property.
    ''' </summary>
    Public ReadOnly Property ContactLogin_ToolTip() As String
        Get
            ' The tooltip falls back to the language entry keyed ContactLogin_ToolTip whenever the
            ' user-defined tooltip is Nothing or empty.
            Dim TooltipText As String = Me.UserDefinedToolTip("ContactLogin")
            If TooltipText = "" Then
                TooltipText = XperiosLanguage.GetLanguageString("ContactLogin_ToolTip", "Enter Contact Login")
            End If
            Return TooltipText
        End Get
    End Property
    '[End ContactLogin DefaultProperty]


    Public ReadOnly Property DateStamp_Formatted() As String
        Get
            ' UserGetFormattedValue may supply the display text. When it returns False, the date
            ' is formatted here instead, so a user-code rule can replace the format for this one
            ' field.
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("DateStamp", FormattedText) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year. Month names come from the current thread's UI culture, so the same date
                ' shows a different abbreviation under another UI language. Any time of day is
                ' dropped from the text.
                FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateStamp)
            End If
            Return FormattedText
        End Get
    End Property

    <VSEditor("tblContactLogin", "DateStamp")>
    Public Property DateStamp() As Date
        Get
            'Default design value
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is a string literal. Visual Basic converts it to a Date
                ' implicitly when it is returned, so designers see a real date rather than text.
                Return "01-Jan-2000"
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DateStamp
            Else
                ' Nothing converted to a Date is Date.MinValue. That is the value
                ' DateStamp_Visible compares against in list view.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            If Me.ItemModel IsNot Nothing Then
                Dim CurrentValue As Date = Me.ItemModel.DateStamp
                ' DateStamp_Formatted is notified as well because its text is derived from this
                ' value. Without it, a binding to the formatted text would keep showing the
                ' previous date after an edit.
                If Me.ChangePropertyValue(Me.ItemModel.DateStamp, value, "DateStamp") Then
                    Me.RaisePropertyChanged("DateStamp")
                    Me.RaisePropertyChanged("DateStamp_Formatted")
                End If
                ' Marking runs after the notifications and outside the If. A handler reacting to
                ' the DateStamp notification therefore still sees Modified as it was before this
                ' assignment.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("DateStamp", CurrentValue, True)
            End If
        End Set
    End Property

    '[Begin DateStamp DefaultProperty]
    ''' <summary>
    ''' Provides label for the DateStamp property.
    ''' </summary>
    Public ReadOnly Property DateStamp_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("DateStamp", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether DateStamp is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property DateStamp_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateStamp")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view the comparison with Nothing is a comparison with
                            ' Date.MinValue. An unloaded item, or a stored minimum date, hides the
                            ' cell; any other date shows it.
                            If Me.DateStamp = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Provides the tooltip for the DateStamp property.
    ''' </summary>
    Public ReadOnly Property DateStamp_ToolTip() As String
        Get
            Dim TooltipText As String = Me.UserDefinedToolTip("DateStamp")
            If TooltipText = "" Then
                TooltipText = XperiosLanguage.GetLanguageString("DateStamp_ToolTip", "Enter Date Stamp")
            End If
            Return TooltipText
        End Get
    End Property
    '[End DateStamp DefaultProperty]


    <VSEditor("tblContactLogin", "IP4Address", MaxLength:=20)>
    Public Property IP4Address() As String
        Get
            'Default design value
            If Bootstrapper.IsDesignMode Then
                Return "(IP4Address Value)"
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.IP4Address
            Else
                ' For strings the unloaded result is Nothing itself, not an empty string.
                ' IP4Address_Visible treats the two alike through Visual Basic's string
                ' comparison.
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Unlike the Guid and Date setters, this one ignores a Nothing value entirely, so the
            ' address cannot be set to Nothing through the view model; assigning "" clears it
            ' instead. The MaxLength of 20 in the attribute is not checked here, so a longer
            ' string reaches the model unchanged.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim CurrentValue As String = Me.ItemModel.IP4Address
                ' String comparison inside ChangePropertyValue decides whether notifications fire.
                ' Whatever its outcome, the marking below still runs for any non-Nothing value.
                If Me.ChangePropertyValue(Me.ItemModel.IP4Address, value, "IP4Address") Then
                    Me.RaisePropertyChanged("IP4Address")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("IP4Address", CurrentValue, True)
            End If
        End Set
    End Property

    '[Begin IP4Address DefaultProperty]
    ''' <summary>
    ''' Provides label for the IP4Address property.
    ''' </summary>
    Public ReadOnly Property IP4Address_Label() As String
        Get
            Dim LabelText As String = ""
            ' Label key IP4Address, with IP4 Address as the English text. The user-code hook and
            ' the language table use the same key here.
            If Me.UserGetLabelDsc("IP4Address", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("IP4Address", "IP4 Address")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether IP4Address is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property IP4Address_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IP4Address")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Visual Basic string equality treats Nothing as "". In list view,
                            ' both a missing address and an empty one hide the cell; outside list
                            ' view the field shows regardless of its content.
                            If Me.IP4Address = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Provides the tooltip for the IP4Address property.
    ''' </summary>
    Public ReadOnly Property IP4Address_ToolTip() As String
        Get
            Dim TooltipText As String = Me.UserDefinedToolTip("IP4Address")
            ' When no user tooltip is defined, the language entry IP4Address_ToolTip is used, with
            ' the English prompt text as the second argument.
            If TooltipText = "" Then
                TooltipText = XperiosLanguage.GetLanguageString("IP4Address_ToolTip", "Enter IP4 Address")
            End If
            Return TooltipText
        End Get
    End Property
    '[End IP4Address DefaultProperty]


    <VSEditor("tblContactLogin", "IP6Address", MaxLength:=50)>
    Public Property IP6Address() As String
        Get
            'Default design value
            If Bootstrapper.IsDesignMode Then
                Return "(IP6Address Value)"
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.IP6Address
            Else
                ' As with IP4Address, an unloaded item gives Nothing, which the list-view rule
                ' treats as empty.
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Same Nothing filter as IP4Address: a Nothing assignment is dropped, while "" is
            ' stored. The attribute's MaxLength of 50 is likewise not enforced by this setter.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim CurrentValue As String = Me.ItemModel.IP6Address
                If Me.ChangePropertyValue(Me.ItemModel.IP6Address, value, "IP6Address") Then
                    Me.RaisePropertyChanged("IP6Address")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("IP6Address", CurrentValue, True)
            End If
        End Set
    End Property

    '[Begin IP6Address DefaultProperty]
    ''' <summary>
    ''' Provides label for the IP6Address property.
    ''' </summary>
    Public ReadOnly Property IP6Address_Label() As String
        Get
            Dim LabelText As String = ""
            ' Label key IP6Address, with IP6 Address as the English text.
            If Me.UserGetLabelDsc("IP6Address", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("IP6Address", "IP6 Address")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether IP6Address is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property IP6Address_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IP6Address")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Missing or empty IPv6 text hides the cell in list view, so a login
                            ' recorded over IPv4 only shows no IPv6 entry there.
                            If Me.IP6Address = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Provides the tooltip for the IP6Address property.
    ''' </summary>
    Public ReadOnly Property IP6Address_ToolTip() As String
        Get
            Dim TooltipText As String = Me.UserDefinedToolTip("IP6Address")
            ' Falls back to the language entry IP6Address_ToolTip when the user tooltip is Nothing
            ' or empty.
            If TooltipText = "" Then
                TooltipText = XperiosLanguage.GetLanguageString("IP6Address_ToolTip", "Enter IP6 Address")
            End If
            Return TooltipText
        End Get
    End Property
    '[End IP6Address DefaultProperty]


    <VSEditor("tblContactLogin", "PlatformName", MaxLength:=100)>
    Public Property PlatformName() As String
        Get
            'Default design value
            If Bootstrapper.IsDesignMode Then
                Return "(PlatformName Value)"
            End If

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.PlatformName
            Else
                ' An unloaded item yields Nothing. Bindings then receive Nothing rather than "",
                ' which display layers commonly show as blank.
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored, so clearing the platform name takes an empty
            ' string. The MaxLength of 100 is not applied here.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim CurrentValue As String = Me.ItemModel.PlatformName
                If Me.ChangePropertyValue(Me.ItemModel.PlatformName, value, "PlatformName") Then
                    Me.RaisePropertyChanged("PlatformName")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("PlatformName", CurrentValue, True)
            End If
        End Set
    End Property

    '[Begin PlatformName DefaultProperty]
    ''' <summary>
    ''' Provides label for the PlatformName property.
    ''' </summary>
    Public ReadOnly Property PlatformName_Label() As String
        Get
            Dim LabelText As String = ""
            ' Label key PlatformName, with Platform Name as the English text.
            If Me.UserGetLabelDsc("PlatformName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("PlatformName", "Platform Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether PlatformName is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property PlatformName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PlatformName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view the cell hides when the platform name is Nothing or
                            ' empty; other view modes show it whatever it holds.
                            If Me.PlatformName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Provides the tooltip for the PlatformName property.
    ''' </summary>
    Public ReadOnly Property PlatformName_ToolTip() As String
        Get
            Dim TooltipText As String = Me.UserDefinedToolTip("PlatformName")
            ' Tooltip fallback keyed PlatformName_ToolTip, used when the user-defined tooltip
            ' comes back Nothing or empty.
            If TooltipText = "" Then
                TooltipText = XperiosLanguage.GetLanguageString("PlatformName_ToolTip", "Enter Platform Name")
            End If
            Return TooltipText
        End Get
    End Property
    '[End PlatformName DefaultProperty]


    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Delegates to the parent collection's root. A detached item built without a
            ' collection reports Nothing here instead of failing.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

    'Standard Constructor
    Public Sub New(ByVal ParentCollection As Tortenix.Xperios.ViewModels.ContactLoginViewModelCollection,
            ByVal Attach As Boolean,
            ByVal ItemModel As Tortenix.Xperios.Core.IBaseModel,
            Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
            Optional ByVal ComplexViewModel As Boolean = False)
        ' The parent is assigned first so that every later step, including InitialiseViewModel,
        ' sees it. ParentCollection may be Nothing; the ?. on the next line then leaves
        ' ParentViewModel as Nothing as well.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' The model is stored through the base field typed as IBaseModel. ItemModel later exposes
        ' it as ContactLoginModel, so the object passed in needs to be one for that getter to
        ' return it.
        Me.ItemModelBase = ItemModel
        ' The lookup view model is optional and defaults to Nothing. It is stored on the base
        ' class as given.
        Me.LKViewModel = LKViewModel
        ' Attached decides whether the setters raise the collection's Modified flag. It is fixed
        ' here and not changed again by the shown code.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attaching adds this item to the collection's VMList, so Attach True needs a non-Nothing
        ' ParentCollection; with Nothing, this line fails on the dereference. Attach False builds
        ' a standalone item that the collection does not list.
        If Attach = True Then
            Me.ParentCollection.VMList.Add(Me)
        End If

        ' ItemTypeDsc is set before InitialiseViewModel so that the initialisation already sees
        ' the item type description.
        Me.ItemTypeDsc = "ContactLogins"
        ' InitialiseViewModel runs last, after every field above is assigned. Whatever it does
        ' therefore sees the final parent, model, lookup and flag values.
        InitialiseViewModel()
    End Sub

    '[Begin ContactID_ContactLK LKView]

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            ' Passes the value through from the contact lookup. When ContactID_ContactLK is
            ' Nothing, the ?. operator short-circuits and the result is Nothing. The value is read
            ' afresh on every get, not cached.
            Return Me.ContactID_ContactLK?.ContactName
        End Get
    End Property

    '[Begin ContactName DefaultProperty]
    ''' <summary>
    ''' Provides label for the ContactName property.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Label() As String
        Get
            Dim LabelText As String = ""
            ' The user-code hook is keyed with the ContactID_ prefix, so a rule can target this
            ' lookup column on its own. The language key is the bare ContactName, so the label
            ' text comes from the same language entry as any other ContactName label.
            If Me.UserGetLabelDsc("ContactID_ContactName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether ContactName is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' A missing lookup gives Nothing, which compares equal to "". In list
                            ' view the cell hides both when the contact has no name and when no
                            ' lookup is attached.
                            If Me.ContactID_ContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End ContactName DefaultProperty]


    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Boolean flag taken from the contact lookup through ?., like the other lookup
            ' columns. There is no setter, so this value changes only when the lookup or its data
            ' changes.
            Return Me.ContactID_ContactLK?.Individual
        End Get
    End Property

    '[Begin Individual DefaultProperty]
    ''' <summary>
    ''' Provides label for the Individual property.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Label() As String
        Get
            Dim LabelText As String = ""
            ' Hook key ContactID_Individual, language key Individual.
            If Me.UserGetLabelDsc("ContactID_Individual", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Individual is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Boolean lookup columns have no emptiness test. With no user-code
                            ' rule they show in every view mode, whether the flag is True or
                            ' False.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Individual DefaultProperty]


    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            ' The title is read straight from the lookup. The MaxLength of 10 in the attribute
            ' does not affect this read-only getter.
            Return Me.ContactID_ContactLK?.Title
        End Get
    End Property

    '[Begin Title DefaultProperty]
    ''' <summary>
    ''' Provides label for the Title property.
    ''' </summary>
    Public ReadOnly Property ContactID_Title_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Title", LabelText) = False Then
                ' The language key is the bare Title, while the user-code hook sees
                ' ContactID_Title.
                LabelText = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Title is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Title_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view an empty or missing title hides the cell, the same rule
                            ' as the other string lookups use.
                            If Me.ContactID_Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Title DefaultProperty]


    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            ' Read-only mirror of the contact's first name. Nothing in this class writes back to
            ' the lookup, so the value here follows the lookup rather than ItemModel.
            Return Me.ContactID_ContactLK?.FirstName
        End Get
    End Property

    '[Begin FirstName DefaultProperty]
    ''' <summary>
    ''' Provides label for the FirstName property.
    ''' </summary>
    Public ReadOnly Property ContactID_FirstName_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_FirstName", LabelText) = False Then
                ' Hook key ContactID_FirstName, language key FirstName, with First Name as the
                ' English text.
                LabelText = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether FirstName is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Hides in list view when the first name is Nothing or empty. Other
                            ' view modes keep the field visible.
                            If Me.ContactID_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End FirstName DefaultProperty]


    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            End If
            ' Middle name from the lookup. It is Nothing when the lookup is absent.
            Return Me.ContactID_ContactLK?.MiddleName
        End Get
    End Property

    '[Begin MiddleName DefaultProperty]
    ''' <summary>
    ''' Provides label for the MiddleName property.
    ''' </summary>
    Public ReadOnly Property ContactID_MiddleName_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_MiddleName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether MiddleName is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_MiddleName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_MiddleName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An absent middle name is common, so in list view this cell hides for
                            ' any contact whose MiddleName is Nothing or "".
                            If Me.ContactID_MiddleName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End MiddleName DefaultProperty]


    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            ' Last name from the lookup, passed through unchanged.
            Return Me.ContactID_ContactLK?.LastName
        End Get
    End Property

    '[Begin LastName DefaultProperty]
    ''' <summary>
    ''' Provides label for the LastName property.
    ''' </summary>
    Public ReadOnly Property ContactID_LastName_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_LastName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether LastName is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_LastName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view the cell hides for a missing or empty last name, for
                            ' example on a contact stored with only a contact name.
                            If Me.ContactID_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End LastName DefaultProperty]


    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            End If
            ' KnownAs from the lookup. The MaxLength of 100 in the attribute has no effect on this
            ' getter.
            Return Me.ContactID_ContactLK?.KnownAs
        End Get
    End Property

    '[Begin KnownAs DefaultProperty]
    ''' <summary>
    ''' Provides label for the KnownAs property.
    ''' </summary>
    Public ReadOnly Property ContactID_KnownAs_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_KnownAs", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether KnownAs is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_KnownAs_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_KnownAs")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Missing or empty KnownAs hides the cell in list view; other modes
                            ' show it.
                            If Me.ContactID_KnownAs = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End KnownAs DefaultProperty]


    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            ' Email from the lookup. No format checking happens here; the text is passed through
            ' as stored.
            Return Me.ContactID_ContactLK?.Email
        End Get
    End Property

    '[Begin Email DefaultProperty]
    ''' <summary>
    ''' Provides label for the Email property.
    ''' </summary>
    Public ReadOnly Property ContactID_Email_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Email", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Email is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Email_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view a contact without an email shows no cell here, because
                            ' Nothing and "" both compare equal to "".
                            If Me.ContactID_Email = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Email DefaultProperty]


    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If
            ' WorkEmail from the lookup, separate from Email above. Each has its own hook keys, so
            ' each can be hidden on its own.
            Return Me.ContactID_ContactLK?.WorkEmail
        End Get
    End Property

    '[Begin WorkEmail DefaultProperty]
    ''' <summary>
    ''' Provides label for the WorkEmail property.
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_WorkEmail", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether WorkEmail is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WorkEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' List view hides an empty or missing work email independently of the
                            ' Email column.
                            If Me.ContactID_WorkEmail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End WorkEmail DefaultProperty]


    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            End If
            ' WebSiteURL from the lookup, returned as plain text. Nothing here opens or checks the
            ' address.
            Return Me.ContactID_ContactLK?.WebSiteURL
        End Get
    End Property

    '[Begin WebSiteURL DefaultProperty]
    ''' <summary>
    ''' Provides label for the WebSiteURL property.
    ''' </summary>
    Public ReadOnly Property ContactID_WebSiteURL_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_WebSiteURL", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether WebSiteURL is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An empty or missing URL hides the list-view cell.
                            If Me.ContactID_WebSiteURL = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End WebSiteURL DefaultProperty]


    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            ' First landline number from the lookup, as stored text of up to 20 characters per the
            ' attribute.
            Return Me.ContactID_ContactLK?.LandLine1
        End Get
    End Property

    '[Begin LandLine1 DefaultProperty]
    ''' <summary>
    ''' Provides label for the LandLine1 property.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine1_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_LandLine1", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether LandLine1 is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An empty first landline hides the cell in list view. The second
                            ' landline has its own separate rule.
                            If Me.ContactID_LandLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End LandLine1 DefaultProperty]


    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            End If
            ' Second landline number from the lookup.
            Return Me.ContactID_ContactLK?.LandLine2
        End Get
    End Property

    '[Begin LandLine2 DefaultProperty]
    ''' <summary>
    ''' Provides label for the LandLine2 property.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine2_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_LandLine2", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether LandLine2 is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An empty or missing second landline hides its list-view cell,
                            ' whatever LandLine1 holds.
                            If Me.ContactID_LandLine2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End LandLine2 DefaultProperty]


    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            ' First mobile number from the lookup.
            Return Me.ContactID_ContactLK?.Mobile1
        End Get
    End Property

    '[Begin Mobile1 DefaultProperty]
    ''' <summary>
    ''' Provides label for the Mobile1 property.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile1_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Mobile1", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Mobile1 is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view, an empty or missing first mobile number hides the
                            ' cell.
                            If Me.ContactID_Mobile1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Mobile1 DefaultProperty]


    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            End If
            ' Second mobile number from the lookup.
            Return Me.ContactID_ContactLK?.Mobile2
        End Get
    End Property

    '[Begin Mobile2 DefaultProperty]
    ''' <summary>
    ''' Provides label for the Mobile2 property.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Mobile2", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Mobile2 is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view, an empty or missing second mobile number hides the
                            ' cell.
                            If Me.ContactID_Mobile2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Mobile2 DefaultProperty]


    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            ' First address line from the lookup. The address members each read one column, and
            ' nothing here joins them into one string.
            Return Me.ContactID_ContactLK?.AddressLine1
        End Get
    End Property

    '[Begin AddressLine1 DefaultProperty]
    ''' <summary>
    ''' Provides label for the AddressLine1 property.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine1_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_AddressLine1", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether AddressLine1 is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An empty first address line hides the list-view cell.
                            If Me.ContactID_AddressLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End AddressLine1 DefaultProperty]


    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            ' Second address line from the lookup.
            Return Me.ContactID_ContactLK?.AddressLine2
        End Get
    End Property

    '[Begin AddressLine2 DefaultProperty]
    ''' <summary>
    ''' Provides label for the AddressLine2 property.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine2_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_AddressLine2", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether AddressLine2 is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An empty second address line hides the list-view cell; a contact
                            ' with a one-line address shows only AddressLine1.
                            If Me.ContactID_AddressLine2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End AddressLine2 DefaultProperty]


    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            ' Town from the lookup.
            Return Me.ContactID_ContactLK?.Town
        End Get
    End Property

    '[Begin Town DefaultProperty]
    ''' <summary>
    ''' Provides label for the Town property.
    ''' </summary>
    Public ReadOnly Property ContactID_Town_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Town", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Town is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Town_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view, an empty or missing town hides the cell.
                            If Me.ContactID_Town = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Town DefaultProperty]


    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' County from the lookup.
            Return Me.ContactID_ContactLK?.County
        End Get
    End Property

    '[Begin County DefaultProperty]
    ''' <summary>
    ''' Provides label for the County property.
    ''' </summary>
    Public ReadOnly Property ContactID_County_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_County", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether County is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_County_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view, an empty or missing county hides the cell.
                            If Me.ContactID_County = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End County DefaultProperty]


    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            ' PostCode from the lookup, as stored text.
            Return Me.ContactID_ContactLK?.PostCode
        End Get
    End Property

    '[Begin PostCode DefaultProperty]
    ''' <summary>
    ''' Provides label for the PostCode property.
    ''' </summary>
    Public ReadOnly Property ContactID_PostCode_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_PostCode", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether PostCode is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_PostCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view, an empty or missing postcode hides the cell.
                            If Me.ContactID_PostCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End PostCode DefaultProperty]


    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If
            ' Country code text from the lookup. The attribute gives it a MaxLength of 3, but this
            ' getter passes through whatever the lookup holds.
            Return Me.ContactID_ContactLK?.CountryCode
        End Get
    End Property

    '[Begin CountryCode DefaultProperty]
    ''' <summary>
    ''' Provides label for the CountryCode property.
    ''' </summary>
    Public ReadOnly Property ContactID_CountryCode_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_CountryCode", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether CountryCode is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_CountryCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CountryCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view, an empty or missing country code hides the cell.
                            If Me.ContactID_CountryCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End CountryCode DefaultProperty]


    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate() As Date
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' CreatedDate is read from the lookup through ?.; the property's type is a plain,
            ' non-nullable Date.
            Return Me.ContactID_ContactLK?.CreatedDate
        End Get
    End Property

    '[Begin CreatedDate DefaultProperty]
    Public ReadOnly Property ContactID_CreatedDate_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("ContactID_CreatedDate", FormattedText) = False Then
                ' Uses the same UI-culture dd-MMM-yy pattern as DateStamp_Formatted, but with no
                ' Nothing check, since the value is a non-nullable Date. An unset date is
                ' formatted as Date.MinValue rather than left blank.
                FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_CreatedDate)
            End If
            Return FormattedText
        End Get
    End Property

    ''' <summary>
    ''' Provides label for the CreatedDate property.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_CreatedDate", LabelText) = False Then
                ' The language key is the bare CreatedDate, while the user-code hook sees
                ' ContactID_CreatedDate.
                LabelText = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether CreatedDate is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CreatedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' For a Date, Nothing means Date.MinValue, so in list view only a
                            ' minimum date hides this cell.
                            If Me.ContactID_CreatedDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End CreatedDate DefaultProperty]


    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate() As Date?
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' ActiveToDate is nullable. A contact with no end date comes back as Nothing.
            Return Me.ContactID_ContactLK?.ActiveToDate
        End Get
    End Property

    '[Begin ActiveToDate DefaultProperty]
    Public ReadOnly Property ContactID_ActiveToDate_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("ContactID_ActiveToDate", FormattedText) = False Then
                ' Unlike CreatedDate, a Nothing value leaves the formatted text as "" instead of
                ' formatting a default date.
                If Me.ContactID_ActiveToDate IsNot Nothing Then
                    ' A Date? that holds a value is boxed as its underlying Date when passed to
                    ' String.Format, so the dd-MMM-yy pattern applies as it does for plain dates.
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_ActiveToDate)
                End If
            End If
            Return FormattedText
        End Get
    End Property

    ''' <summary>
    ''' Provides label for the ActiveToDate property.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_ActiveToDate", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether ActiveToDate is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Is Nothing on a Date? is True when the value is absent. In list view
                            ' a contact with no end date shows no cell here.
                            If Me.ContactID_ActiveToDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End ActiveToDate DefaultProperty]


    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory() As Integer
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            ' Integer category from the lookup. ContactID_ContactCategory_Formatted turns this
            ' value into a name.
            Return Me.ContactID_ContactLK?.ContactCategory
        End Get
    End Property

    '[Begin ContactCategory DefaultProperty]
    'LookupModel property=CategoryOfLookup key=ContactCategory
    Public ReadOnly Property ContactID_ContactCategory_Formatted() As String
        Get
            Dim FormattedText As String = ""
            ' A user-code format takes priority; the table below is used only when
            ' UserGetFormattedValue returns False.
            If Me.UserGetFormattedValue("ContactID_ContactCategory", FormattedText) = False Then
                ' Matches exact values only. Each named value in the table is 0 or a single power
                ' of two, from 1 up to 32768. A category that combines two of them, such as 1 + 2
                ' = 3, matches no Case and gives an empty string, while 512 alone gives Pupil. The
                ' Case order does not matter because no value appears twice.
                Select Case Me.ContactID_ContactCategory
                    Case 0    '0:None
                        FormattedText = "None"
                    Case 1    '1:User
                        FormattedText = "User"
                    Case 1024    '1024:XperiosTeacher
                        FormattedText = "XperiosTeacher"
                    Case 128    '128:Prospect
                        FormattedText = "Prospect"
                    Case 16    '16:Centre
                        FormattedText = "Centre"
                    Case 16384    '16384:Repairer
                        FormattedText = "Repairer"
                    Case 2    '2:Debtor
                        FormattedText = "Debtor"
                    Case 256    '256:ParentGuardian
                        FormattedText = "ParentGuardian"
                    Case 32    '32:Teacher
                        FormattedText = "Teacher"
                    Case 32768    '32768:XperiosCustomer
                        FormattedText = "XperiosCustomer"
                    Case 4    '4:Crediror
                        FormattedText = "Crediror"
                    Case 512    '512:Pupil
                        FormattedText = "Pupil"
                    Case 64    '64:Booker
                        FormattedText = "Booker"
                    Case 8    '8:School
                        FormattedText = "School"
                    Case 8192    '8192:XperiosUser
                        FormattedText = "XperiosUser"
                    Case Else
                        ' Any value not in the table yields "" rather than the number. For
                        ' example, 2048 or 4096 shows as blank text.
                        FormattedText = ""
                End Select
            End If
            ' The text comes from literals in the Select, not from XperiosLanguage, so these
            ' category names are not translated by the language lookup.
            Return FormattedText
        End Get
    End Property
    ''' <summary>
    ''' Provides label for the ContactCategory property.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_ContactCategory", LabelText) = False Then
                ' Hook key ContactID_ContactCategory, language key ContactCategory.
                LabelText = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether ContactCategory is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view, category 0 (the None entry of the formatted table)
                            ' hides the cell, so an uncategorised contact shows nothing here.
                            If Me.ContactID_ContactCategory = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '[Begin ContactCategory DefaulSubProperty]
    Public ReadOnly Property ContactID_ContactCategory_None_Visible() As Boolean
        Get
            ' The per-category visibility members skip the view-mode step. Notspecified gives True
            ' in every view mode, so apart from a user-code Hide, only an unexpected enum value
            ' turns one off.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each category has its own hook key, built from ContactID_ContactCategory_ plus the category
    ''' name. User code can therefore hide categories one at a time without affecting the main
    ''' ContactCategory field.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Hook key ContactID_ContactCategory_XperiosTeacher. It follows the same hook-only rule as the
    ''' other category members.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The hook key here uses the name Creditor. A user-code rule for this category has to use the
    ''' key ContactID_ContactCategory_Creditor.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_School_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '[End ContactCategory DefaulSubProperty]
    '[End ContactCategory DefaultProperty]


    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If
            ' Notes from the lookup. The attribute allows up to 10000 characters, and the full
            ' text is returned with no trimming here.
            Return Me.ContactID_ContactLK?.Notes
        End Get
    End Property

    '[Begin Notes DefaultProperty]
    ''' <summary>
    ''' Provides label for the Notes property.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Notes", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Notes is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Notes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Empty or missing notes hide the list-view cell. Any non-empty text,
                            ' even whitespace, shows it.
                            If Me.ContactID_Notes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Notes DefaultProperty]


    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID() As System.Guid?
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nullable Guid from the lookup. A contact with no linked value returns Nothing rather
            ' than Guid.Empty.
            Return Me.ContactID_ContactLK?.ZendevioContactID
        End Get
    End Property

    '[Begin ZendevioContactID DefaultProperty]
    ''' <summary>
    ''' Provides label for the ZendevioContactID property.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_ZendevioContactID", LabelText) = False Then
                ' The language key is ZendevioContactID, with Zendevio Contact ID as its English
                ' text.
                LabelText = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether ZendevioContactID is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Is Nothing on a Guid? tests whether a value is present. A stored
                            ' Guid.Empty counts as present, so it still shows in list view, while
                            ' an absent value hides.
                            If Me.ContactID_ZendevioContactID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End ZendevioContactID DefaultProperty]


    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType() As System.Guid?
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nullable Guid from the lookup, returned as is.
            Return Me.ContactID_ContactLK?.BusinessType
        End Get
    End Property

    '[Begin BusinessType DefaultProperty]
    ''' <summary>
    ''' Provides label for the BusinessType property.
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_BusinessType", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether BusinessType is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_BusinessType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BusinessType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view an absent business type hides the cell, while a present
                            ' Guid of any value shows it.
                            If Me.ContactID_BusinessType Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End BusinessType DefaultProperty]


    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude() As Single
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Single from the lookup. The design placeholder is 1, so designers see a non-zero
            ' coordinate.
            Return Me.ContactID_ContactLK?.Longitude
        End Get
    End Property

    '[Begin Longitude DefaultProperty]
    Public ReadOnly Property ContactID_Longitude_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("ContactID_Longitude", FormattedText) = False Then
                ' String.Format without a provider uses the thread's current culture, not the UI
                ' culture the date members use. The decimal separator therefore follows regional
                ' settings: 1.5 renders as 1.5 in some cultures and 1,5 in others.
                FormattedText = String.Format("{0}", Me.ContactID_Longitude)
            End If
            Return FormattedText
        End Get
    End Property

    ''' <summary>
    ''' Provides label for the Longitude property.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Longitude", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Longitude is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Longitude")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Comparing a Single with Nothing compares it with 0. A contact at
                            ' exactly zero longitude therefore hides in list view, the same as an
                            ' unset value.
                            If Me.ContactID_Longitude = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Longitude DefaultProperty]


    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude() As Single
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Latitude from the lookup, as a Single.
            Return Me.ContactID_ContactLK?.Latitude
        End Get
    End Property

    '[Begin Latitude DefaultProperty]
    Public ReadOnly Property ContactID_Latitude_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("ContactID_Latitude", FormattedText) = False Then
                ' Formatted with the current culture, the same as Longitude, so the two
                ' coordinates share a decimal separator.
                FormattedText = String.Format("{0}", Me.ContactID_Latitude)
            End If
            Return FormattedText
        End Get
    End Property

    ''' <summary>
    ''' Provides label for the Latitude property.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Latitude", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Latitude is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Latitude")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' A latitude of exactly 0 hides the list-view cell, because Nothing
                            ' for a Single is 0.
                            If Me.ContactID_Latitude = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Latitude DefaultProperty]


    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Boolean read from the lookup through ?., like Individual.
            Return Me.ContactID_ContactLK?.BlockAllCommunication
        End Get
    End Property

    '[Begin BlockAllCommunication DefaultProperty]
    ''' <summary>
    ''' Provides label for the BlockAllCommunication property.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_BlockAllCommunication", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether BlockAllCommunication is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' With no user-code rule, this flag shows in every view mode whether
                            ' it is set or not.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End BlockAllCommunication DefaultProperty]


    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            ' Tags text from the lookup, up to 4000 characters per the attribute. It is returned
            ' as one string, and nothing here splits it.
            Return Me.ContactID_ContactLK?.Tags
        End Get
    End Property

    '[Begin Tags DefaultProperty]
    ''' <summary>
    ''' Provides label for the Tags property.
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Tags", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Tags is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Tags_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Tags")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Empty or missing tags hide the list-view cell.
                            If Me.ContactID_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Tags DefaultProperty]

    '[Begin Archive Label]
    Public ReadOnly Property ContactID_Archive_Label() As String
        Get
            ' Archive has only a label and a visibility member and no value property here. The
            ' hook key ContactID_Archive lets user code rename it.
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_Archive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether Archive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Both view-mode branches return True, so without user code the
                            ' Archive entry shows everywhere.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End Archive Label]

    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate() As Date?
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' Nullable date from the lookup. Nothing means the contact has no anonymised date.
            Return Me.ContactID_ContactLK?.AnonymisedDate
        End Get
    End Property

    '[Begin AnonymisedDate DefaultProperty]
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted() As String
        Get
            Dim FormattedText As String = ""
            If Me.UserGetFormattedValue("ContactID_AnonymisedDate", FormattedText) = False Then
                ' Follows the same rule as ActiveToDate: no value leaves the text empty, and a
                ' present value gets the UI-culture dd-MMM-yy pattern.
                If Me.ContactID_AnonymisedDate IsNot Nothing Then
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_AnonymisedDate)
                End If
            End If
            Return FormattedText
        End Get
    End Property

    ''' <summary>
    ''' Provides label for the AnonymisedDate property.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_AnonymisedDate", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether AnonymisedDate is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' In list view, a contact with no anonymised date shows no cell here.
                            If Me.ContactID_AnonymisedDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End AnonymisedDate DefaultProperty]

    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' This VSEditor attribute carries an empty table name, as do the other archive flags,
            ' AccountNo, CustomerNo and SchoolName below. The value still comes from the same
            ' contact lookup.
            Return Me.ContactID_ContactLK?.UserArchive
        End Get
    End Property

    '[Begin UserArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the UserArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_UserArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether UserArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_UserArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Without user code, the archive flags show in every view mode whether
                            ' they are set or not.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End UserArchive DefaultProperty]


    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Debtor archive flag from the lookup. Its visibility follows the same rule as
            ' UserArchive.
            Return Me.ContactID_ContactLK?.DebtorArchive
        End Get
    End Property

    '[Begin DebtorArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the DebtorArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_DebtorArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether DebtorArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_DebtorArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End DebtorArchive DefaultProperty]


    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' School archive flag from the lookup.
            Return Me.ContactID_ContactLK?.SchoolArchive
        End Get
    End Property

    '[Begin SchoolArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the SchoolArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether SchoolArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End SchoolArchive DefaultProperty]


    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Centre archive flag from the lookup.
            Return Me.ContactID_ContactLK?.CentreArchive
        End Get
    End Property

    '[Begin CentreArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the CentreArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_CentreArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether CentreArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CentreArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End CentreArchive DefaultProperty]


    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Teacher archive flag from the lookup.
            Return Me.ContactID_ContactLK?.TeacherArchive
        End Get
    End Property

    '[Begin TeacherArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the TeacherArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_TeacherArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether TeacherArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End TeacherArchive DefaultProperty]


    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Booker archive flag from the lookup.
            Return Me.ContactID_ContactLK?.BookerArchive
        End Get
    End Property

    '[Begin BookerArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the BookerArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_BookerArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether BookerArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_BookerArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BookerArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End BookerArchive DefaultProperty]


    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Pupil archive flag from the lookup.
            Return Me.ContactID_ContactLK?.PupilArchive
        End Get
    End Property

    '[Begin PupilArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the PupilArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_PupilArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether PupilArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_PupilArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PupilArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End PupilArchive DefaultProperty]


    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Repairer archive flag from the lookup.
            Return Me.ContactID_ContactLK?.RepairerArchive
        End Get
    End Property

    '[Begin RepairerArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the RepairerArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_RepairerArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether RepairerArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End RepairerArchive DefaultProperty]


    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive() As Boolean
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Customer archive flag from the lookup.
            Return Me.ContactID_ContactLK?.CustomerArchive
        End Get
    End Property

    '[Begin CustomerArchive DefaultProperty]
    ''' <summary>
    ''' Provides label for the CustomerArchive property.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_CustomerArchive", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether CustomerArchive is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Visible() As Boolean
        Get
            ' This member's hook key is ContactID_CustomerArchive; each archive flag is hidden or
            ' shown through its own key.
            Select Case Me.UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End CustomerArchive DefaultProperty]


    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            End If
            ' Account number text from the lookup, up to 30 characters per the attribute.
            Return Me.ContactID_ContactLK?.AccountNo
        End Get
    End Property

    '[Begin AccountNo DefaultProperty]
    ''' <summary>
    ''' Provides label for the AccountNo property.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_AccountNo", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether AccountNo is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AccountNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An empty or missing account number hides the list-view cell.
                            If Me.ContactID_AccountNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End AccountNo DefaultProperty]


    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo() As Integer
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Integer customer number from the lookup. The design placeholder is 1, so designers
            ' see a non-zero number.
            Return Me.ContactID_ContactLK?.CustomerNo
        End Get
    End Property

    '[Begin CustomerNo DefaultProperty]
    ''' <summary>
    ''' Provides label for the CustomerNo property.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_CustomerNo", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether CustomerNo is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CustomerNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' Comparing an Integer with Nothing compares it with 0, so customer
                            ' number 0 hides in list view while any other number shows.
                            If Me.ContactID_CustomerNo = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End CustomerNo DefaultProperty]


    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea() As System.Guid?
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nullable Guid from the lookup. Its attribute names tblSchool rather than tblContact.
            Return Me.ContactID_ContactLK?.SchoolArea
        End Get
    End Property

    '[Begin SchoolArea DefaultProperty]
    ''' <summary>
    ''' Provides label for the SchoolArea property.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolArea", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether SchoolArea is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An absent school area hides the list-view cell, while a present Guid
                            ' shows it even if it is Guid.Empty.
                            If Me.ContactID_SchoolArea Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End SchoolArea DefaultProperty]


    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea() As System.Guid?
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nullable Guid from the lookup. Its attribute names tblSchool, like SchoolArea.
            Return Me.ContactID_ContactLK?.CentreArea
        End Get
    End Property

    '[Begin CentreArea DefaultProperty]
    ''' <summary>
    ''' Provides label for the CentreArea property.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArea_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_CentreArea", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether CentreArea is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CentreArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An absent centre area hides the list-view cell.
                            If Me.ContactID_CentreArea Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End CentreArea DefaultProperty]


    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea() As System.Guid?
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nullable Guid from the lookup. Its attribute names tblSchool, like the other area
            ' members.
            Return Me.ContactID_ContactLK?.TeacherArea
        End Get
    End Property

    '[Begin TeacherArea DefaultProperty]
    ''' <summary>
    ''' Provides label for the TeacherArea property.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArea_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_TeacherArea", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether TeacherArea is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_TeacherArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An absent teacher area hides the list-view cell.
                            If Me.ContactID_TeacherArea Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End TeacherArea DefaultProperty]


    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName() As String
        Get
            'Default Design value
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            End If
            ' School name text from the lookup, up to 100 characters per the attribute.
            Return Me.ContactID_ContactLK?.SchoolName
        End Get
    End Property

    '[Begin SchoolName DefaultProperty]
    ''' <summary>
    ''' Provides label for the SchoolName property.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolName_Label() As String
        Get
            Dim LabelText As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolName", LabelText) = False Then
                LabelText = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Sets whether SchoolName is visible.
    ''' This is a TwoState property.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.ListView
                            ' An empty or missing school name hides the list-view cell.
                            If Me.ContactID_SchoolName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[End SchoolName DefaultProperty]


    ''' <summary>
    ''' Loads the item if it has not been loaded yet.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' When a model is already loaded, the method returns a fresh ServerReplyContext at once,
        ' with no server call and no hooks run.
        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext
        ' With no model loaded, the load is handed to GetItemAsync with a dependants mask of 0.
        Return Await GetItemAsync(0)
    End Function

    ''' <summary>
    ''' Gets the ContactLogin Model for this viewmodel.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads by this item's own ContactLogin key and forwards the mask unchanged to the ID
        ' overload.
        Return Await Me.GetItemAsync(Me.ContactLogin, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Gets the ContactLogin Model with the given ID. Stores IncludeDependantsMask on the viewmodel.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Typed reply holding the fetched model. It is converted to a plain ServerReplyContext on
        ' every return path that uses it.
        Dim ReplyContext As ServerModelReplyContext(Of Models.ContactLoginModel)

        ' The mask is stored first, so UpdateRequiredAsync and the later hooks see it. When
        ' UpdateRequiredAsync reports False, a fresh context is returned with no fetch, and the
        ' new mask still stays on the view model.
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Check if update required
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        'Check if ParentCollection exists. If not try and load lookups.
        If Me.ParentCollection Is Nothing Then
            ' An item with no parent collection loads its own lookups and records the result in
            ' LookupsLoaded. For this type LoadLookupsAsync returns True.
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' BeforeGetItem is called without Await and runs before the proxy call.
        BeforeGetItem()
        ' A new proxy is built for each fetch, passing UseMaster and False. Nothing is kept
        ' between calls.
        ReplyContext = Await New DataProxy.ContactLoginProxy(Me.UseMaster, False).GetContactLoginModelAsync(ID)

        ' Every step below runs only on a successful proxy reply. On failure the model and
        ' Modified stay as they were, and the proxy's context is returned.
        If ReplyContext.Success = True Then
            ' A successful reply with no model becomes a failure here: Success is set to False,
            ' ResultInformation is emptied and an ErrorContext naming the requested ID is
            ' attached. ItemModel keeps whatever it held before the call.
            If ReplyContext.Model Is Nothing Then
                ReplyContext.ResultInformation = ""
                ReplyContext.Success = False
                ' The message includes the Guid that was asked for, so a failed reload shows which
                ' ContactLogin key was requested.
                ReplyContext.ErrorContext = New ErrorContext($"ContactLogin with ID {ID} not found", "", "")
                Return ReplyContext.ToServerReplyContext
            End If
            ' The fetched model is installed only after the not-found check, so a failed lookup
            ' cannot replace a loaded record with Nothing.
            Me.ItemModel = ReplyContext.Model

            ' Linked tables load after the model is installed. Their returned context is not
            ' inspected, so a failure there does not change what this method returns.
            Dim lks As ServerReplyContext = Await Me.LoadLinkedTablesAsync

            ' AfterGetItemAsync runs before Modified is cleared, and its result is not inspected
            ' either. Any edits it makes through the setters mark the item modified, and the reset
            ' that follows clears that flag.
            Dim ReplyContext2 = Await AfterGetItemAsync()

            'Checks complete. Clear Modified.
            Me.Modified = False
        End If

        ' The caller gets the proxy's outcome, or the not-found failure built above. The results
        ' of the linked-table load and the after hook are not part of it.
        Return ReplyContext.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Returns a new ServerReplyContext without any server call; nothing is fetched for linked
    ''' tables here.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Return rc
    End Function

    ''' <summary>
    ''' This override is the hook GetItemAsync calls after installing a model. It too returns a
    ''' fresh context and loads nothing.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Return rc
    End Function

    ''' <summary>
    ''' Saving runs three steps in order, and each one runs only if the step before it succeeded.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim RC As ServerReplyContext
        ' Before-update user code can stop the save. If its context reports failure, that context
        ' is returned as is and the proxy is not called.
        RC = Await BeforeUpdateUserCodeAsync()
        If RC.Success = True Then
            ' Sends the whole current ItemModel through a fresh proxy. The proxy's reply replaces
            ' RC, so a failed write is what the caller sees.
            RC = Await New DataProxy.ContactLoginProxy(Me.UseMaster, False).UpdateContactLoginModelAsync(Me.ItemModel)
            If RC.Success = True Then
                ' The after-update hook runs only after a successful write. If the hook fails, the
                ' record has already been written, but Modified stays True and the hook's failure
                ' is returned.
                RC = Await AfterUpdateUserCodeAsync()
                If RC.Success = True Then
                    ' Modified is cleared only when all three steps succeed. Any failure leaves
                    ' the item flagged as modified for another attempt.
                    Me.Modified = False
                End If
            End If
        End If
        ' Returns the context from the last step that ran, so the first failure in the chain is
        ' the one reported.
        Return RC
    End Function

    ''' <summary>
    ''' Loads required lookups
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Set that lookups have been loaded.
        Me.LookupsLoaded = True

        ' This type has no lookups to fetch, so the method sets the flag and returns True.
        ' GetItemAsync then stores that same True in LookupsLoaded again.
        Return True
    End Function

End Class

' Backs one customer association row with a bindable view model. Three GUID fields are read from
' and written to the loaded model; before a model exists they are read from a lookup view model. A
' long run of read-only CustomerID_ properties shows the linked customer record through
' CustomerID_CustomerLK. Each field also has a label, a visibility flag and sometimes a tooltip or
' formatted text; each of these first asks a user-code hook and falls back to the language lookup
' or to view-mode rules only when the hook gives nothing. Setters push changes into the model and
' then flag the model, the item and, when attached, the parent collection as modified.
' GetItemAsync loads the model by ID through the data proxy and clears Modified, and SaveDataAsync
' runs before and after hooks around the proxy update and then mirrors the row into the lookup
' data store.
Option Strict On
Option Explicit On
Option Infer Off

Partial Public Class CustomerAssociationViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. CType gives Nothing when no collection was
    ''' given and throws InvalidCastException if the base holds a collection of another type. The
    ''' setters, RootViewModel and the constructor's attach step all go through this property.
    ''' </summary>
    Public ReadOnly Property ParentCollection As CustomerAssociationViewModelCollection
        Get
            ' A plain reference cast, so the caller gets the same collection object the base class
            ' holds.
            Return CType(ParentListCollection, CustomerAssociationViewModelCollection)
        End Get
    End Property


    ''' <summary>
    ''' Typed wrapper over ItemModelBase, which is where the constructor and GetItemAsync store the
    ''' model. Every field getter and setter tests this for Nothing to choose between the model and
    ''' the lookup fallback.
    ''' </summary>
    Public Property ItemModel() As Models.CustomerAssociationModel
        Get
            ' Throws InvalidCastException if ItemModelBase holds a model of another type; Nothing
            ' passes through as Nothing.
            Return CType(ItemModelBase, Models.CustomerAssociationModel)
        End Get
        Set(value As Models.CustomerAssociationModel)
            ' Storing a model here bypasses ChangePropertyValue and the modified flags that the
            ' field setters set, so GetItemAsync clears Modified itself after it assigns.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Property CustomerAssociation.
    ''' </summary>
    <Core.VSEditor("tblCustomerAssociation", "CustomerAssociation")>
    Public Property CustomerAssociation As Guid
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {65e0065f-54e0-4a08-8000-0ffb2f96866d}
            ' *** User code to here ******************* {65e0065f-54e0-4a08-8000-0ffb2f96866d}
            ''''''''''''''''''''''''''''''''''''''''''''



            'return either the CustomerAssociation value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Design-time surfaces get a fixed placeholder, so neither a model nor a lookup
                ' has to exist.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A loaded model always wins over the lookup. Once GetItemAsync has assigned
                ' ItemModel, the lookup's value is no longer read.
                Return ItemModel.CustomerAssociation
            ElseIf LKCustomerAssociationViewModel IsNot Nothing Then
                ' NameOf keeps only the last member name, so GetValue receives "ID": the
                ' association key comes from the lookup's ID column, not from a member named
                ' CustomerAssociation. The parameterless GetItemAsync passes this value on when
                ' nothing is loaded yet.
                Return LKCustomerAssociationViewModel.GetValue(Of Guid)(NameOf(LKCustomerAssociationViewModel.LKCustomerAssociationModel.ID))
            Else
                'the ref in the main object should never be nothing accept on create
                Return CType(Nothing, Guid)
            End If
        End Get
        Set(value As Guid)
            'make sure any changes are made to the model object
            If (ItemModel IsNot Nothing) Then

                ' Reached only when a model is loaded. With ItemModel Nothing the whole setter
                ' does nothing and the value is dropped, so callers must load or create the model
                ' first. The prior value is captured before ChangePropertyValue runs so
                ' PropertyModified can report what the field held; reading it afterwards would
                ' give the new value.
                Dim oldValue As Guid  = ItemModel.CustomerAssociation
                ' ChangePropertyValue receives the model member, the new value and the name
                ' "CustomerAssociation" (NameOf keeps only the last member name). Its Boolean
                ' result decides whether bound views are told.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.CustomerAssociation, value, NameOf(ItemModel.CustomerAssociation))
                ' Notification happens only on a real change, so reassigning the current GUID does
                ' not make bindings re-read.
                If changed Then
                    ' Raised under the view-model property name, which is what views bind to, not
                    ' the model member name.
                    RaisePropertyChanged(NameOf(CustomerAssociation))
                End If

                ' This step and the three after it run on every assignment, even one that leaves
                ' the value unchanged. Writing the same GUID still marks the model, the item and
                ' an attached collection as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item reports to its collection; an item built with Attach False
                ' changes only its own flag.
                If Me.Attached Then ParentCollection.Modified = True
                ' Set before PropertyModified runs, so any handler there already sees the item as
                ' modified.
                Me.Modified = True
                ' Receives the field name and the value captured before the change, and is called
                ' after every flag above is set.
                PropertyModified(NameOf(CustomerAssociation), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label resolution: user code gets the first chance to supply the text, and the language
    ''' lookup is used only when it declines.
    ''' </summary>
    Public ReadOnly Property CustomerAssociation_Label As String
        Get
            ' Starts empty so that a hook returning True without writing anything yields an empty
            ' label rather than Nothing.
            Dim LabelStr As String = ""
            ' The hook returns True when it has put its own text into LabelStr, and that text is
            ' then returned unchanged.
            If UserGetLabelDsc(NameOf(CustomerAssociation), LabelStr) = False Then
                ' The field name is the language key, and "Customer Association" is the text used
                ' when no translation exists.
                LabelStr = XperiosLanguage.GetLanguageString(NameOf(CustomerAssociation), "Customer Association")
            End If

            ' Whichever source filled LabelStr, the result is a single string with no further
            ' formatting.
            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility is a three-step decision: an explicit user verdict, then view-mode rules, then
    ''' visible by default.
    ''' </summary>
    Public ReadOnly Property CustomerAssociation_Visible As Boolean
        Get
            ' UserCodeCheckVisibility receives the field name and returns a verdict from the
            ' visibility enum.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerAssociation))
            ' An explicit Hide or Show from user code overrides every other rule below.
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user verdict the view mode decides.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select Case has no branches for the association key, so it has no
                    ' effect.
                    Select Case Me.ViewMode
                    End Select

                    ' Visible in every view mode unless user code says otherwise.
                    Return True
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip resolution mirrors the label, but the hook signals "no tooltip" by returning an
    ''' empty string instead of a Boolean.
    ''' </summary>
    Public ReadOnly Property CustomerAssociation_ToolTip As String
        Get
            ' UserDefinedToolTip returns the user text directly rather than through an argument.
            Dim TTStr As String = UserDefinedToolTip(NameOf(CustomerAssociation))
            ' VB string equality treats Nothing as equal to "", so a hook that returns Nothing
            ' also falls through to the language text.
            If TTStr = "" Then
                ' The language key is the field name plus "_ToolTip", and "Enter Customer
                ' Association" is the default when no translation exists.
                Return XperiosLanguage.GetLanguageString("CustomerAssociation_ToolTip", "Enter Customer Association")
            Else
                ' A non-empty user tooltip is returned as given, with no translation applied.
                Return TTStr
            End If
        End Get
    End Property

    ''' <summary>
    ''' Property CustomerID.
    ''' </summary>
    <Core.VSEditor("tblCustomerAssociation", "CustomerID")>
    Public Property CustomerID As Guid
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {b7b05561-6a82-4585-92ec-bc87e44c7340}
            ' *** User code to here ******************* {b7b05561-6a82-4585-92ec-bc87e44c7340}
            ''''''''''''''''''''''''''''''''''''''''''''



            'return either the CustomerID value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Same design-time placeholder as the association key.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' With a model present the stored customer reference is returned, even if the
                ' lookup holds a different CustomerID.
                Return ItemModel.CustomerID
            ElseIf LKCustomerAssociationViewModel IsNot Nothing Then
                ' GetValue receives "CustomerID", so before a model exists this reads the lookup's
                ' member of the same name.
                Return LKCustomerAssociationViewModel.GetValue(Of Guid)(NameOf(LKCustomerAssociationViewModel.LKCustomerAssociationModel.CustomerID))
            Else
                'the ref in the main object should never be nothing accept on create
                Return CType(Nothing, Guid)
            End If
        End Get
        Set(value As Guid)
            'make sure any changes are made to the model object
            If (ItemModel IsNot Nothing) Then

                ' Captured before the change, as in the association setter, so PropertyModified
                ' gets the old customer reference.
                Dim oldValue As Guid  = ItemModel.CustomerID
                ' The member name passed here is "CustomerID", matching the view-model property
                ' name.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.CustomerID, value, NameOf(ItemModel.CustomerID))
                ' Both notifications below are raised only when the reference really changed.
                If changed Then
                    ' Refreshes bindings on the raw customer reference.
                    RaisePropertyChanged(NameOf(CustomerID))

                    ' A second notification under the name CustomerID_CustomerIDLK lets anything
                    ' bound to that name re-read after the customer reference changes. Only this
                    ' field raises a second notification; the association key and the third GUID
                    ' raise just their own.
                    RaisePropertyChanged("CustomerID_CustomerIDLK")

                End If

                ' As with the other setters, every assignment marks the model modified, changed or
                ' not.
                ItemModel.MarkAsModified()
                ' Skipped for detached items, whose collection does not track them.
                If Me.Attached Then ParentCollection.Modified = True
                ' The item's own dirty flag, which GetItemAsync and SaveDataAsync clear again.
                Me.Modified = True
                ' Reports the change only after all three modified flags are set.
                PropertyModified(NameOf(CustomerID), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for the customer reference, using the same user-hook-then-language order as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property CustomerID_Label As String
        Get
            ' Starts empty so a hook that returns True without filling the string gives "".
            Dim LabelStr As String = ""
            ' NameOf gives "CustomerID", the same key the visibility and tooltip hooks receive.
            If UserGetLabelDsc(NameOf(CustomerID), LabelStr) = False Then
                ' "Customer ID" is the text used when the language lookup has no entry for the
                ' key.
                LabelStr = XperiosLanguage.GetLanguageString(NameOf(CustomerID), "Customer ID")
            End If

            ' Returns user text or translated text unchanged.
            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the customer reference follows the same three-step rule as the association
    ''' key.
    ''' </summary>
    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            ' The user hook sees the plain field name, "CustomerID".
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID))
            ' Hide and Show from user code are final.
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without a user verdict the view mode is consulted.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No branches are listed for this field, so no mode hides it.
                    Select Case Me.ViewMode
                    End Select

                    ' Visible by default, even when the reference has never been set.
                    Return True
                ' Unknown verdict values count as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip lookup for the customer reference, user text first.
    ''' </summary>
    Public ReadOnly Property CustomerID_ToolTip As String
        Get
            ' User text wins whenever it is not empty.
            Dim TTStr As String = UserDefinedToolTip(NameOf(CustomerID))
            ' An empty string or Nothing both count as no user tooltip.
            If TTStr = "" Then
                ' Key "CustomerID_ToolTip" with default "Enter Customer ID".
                Return XperiosLanguage.GetLanguageString("CustomerID_ToolTip", "Enter Customer ID")
            Else
                ' Returned as supplied by the user hook.
                Return TTStr
            End If
        End Get
    End Property

    ''' <summary>
    ''' Property ZendevioID.
    ''' </summary>
    <Core.VSEditor("tblCustomerAssociation", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {65c5539b-721d-4682-b62f-708104b4a88e}
            ' *** User code to here ******************* {65c5539b-721d-4682-b62f-708104b4a88e}
            ''''''''''''''''''''''''''''''''''''''''''''



            'return either the ZendevioID value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Design-time placeholder, identical to the other two GUID fields.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' With a model loaded, the model member is returned and the lookup is ignored.
                Return ItemModel.ZendevioID
            ElseIf LKCustomerAssociationViewModel IsNot Nothing Then
                ' Without a model, ZendevioID falls back to the lookup model's ZendevioID member.
                Return LKCustomerAssociationViewModel.GetValue(Of Guid)(NameOf(LKCustomerAssociationViewModel.LKCustomerAssociationModel.ZendevioID))
            Else
                'the ref in the main object should never be nothing accept on create
                Return CType(Nothing, Guid)
            End If
        End Get
        Set(value As Guid)
            'make sure any changes are made to the model object
            If (ItemModel IsNot Nothing) Then

                ' Old value kept for PropertyModified, read before the model changes.
                Dim oldValue As Guid  = ItemModel.ZendevioID
                ' ChangePropertyValue decides whether the value differs; NameOf passes just the
                ' member name.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.ZendevioID, value, NameOf(ItemModel.ZendevioID))
                ' Only a real change notifies bindings.
                If changed Then
                    ' Only this property's own name is raised; no dependent name is raised as it
                    ' is for CustomerID.
                    RaisePropertyChanged(NameOf(ZendevioID))
                End If

                ' Marks the model even when the value did not change.
                ItemModel.MarkAsModified()
                ' Attached items also flag their collection.
                If Me.Attached Then ParentCollection.Modified = True
                ' The item is dirty from here until the next successful load or save.
                Me.Modified = True
                ' Called last, so any handler sees all flags already set.
                PropertyModified(NameOf(ZendevioID), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text for the third GUID field: user hook first, then the language lookup.
    ''' </summary>
    Public ReadOnly Property ZendevioID_Label As String
        Get
            ' Default empty so a True hook result without text yields "".
            Dim LabelStr As String = ""
            ' The hook key is the property name produced by NameOf.
            If UserGetLabelDsc(NameOf(ZendevioID), LabelStr) = False Then
                ' The default text, used only without a translation, is the property name split
                ' into words.
                LabelStr = XperiosLanguage.GetLanguageString(NameOf(ZendevioID), "Zendevio ID")
            End If

            ' Returned without further changes.
            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Same three-step visibility rule as the other two GUID fields.
    ''' </summary>
    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            ' The verdict comes from user code keyed by the property name.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ZendevioID))
            ' Explicit verdicts are checked first.
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The view mode decides when user code gives no verdict.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty Select, so no mode hides this field.
                    Select Case Me.ViewMode
                    End Select

                    ' Shown by default.
                    Return True
                ' Any other verdict hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the third GUID field.
    ''' </summary>
    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            ' A non-empty user tooltip takes priority.
            Dim TTStr As String = UserDefinedToolTip(NameOf(ZendevioID))
            ' Nothing or "" both fall back to the language lookup.
            If TTStr = "" Then
                ' Key is the property name plus "_ToolTip".
                Return XperiosLanguage.GetLanguageString("ZendevioID_ToolTip", "Enter Zendevio ID")
            Else
                ' User text is returned unchanged.
                Return TTStr
            End If
        End Get
    End Property

    ''' <summary>
    ''' Typed cast of the base LKViewModel, which is either the one passed to the constructor or the
    ''' one InitLookupViewModel assigns. When it is Nothing, the GUID getters reach their final
    ''' default branch.
    ''' </summary>
    Public ReadOnly Property LKCustomerAssociationViewModel As LKCustomerAssociationViewModel
        Get
            ' Throws InvalidCastException if the base holds another lookup type; Nothing passes
            ' through.
            Return CType(LKViewModel, LKCustomerAssociationViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Every item in a collection reports the collection's root, so they all share it; a detached
    ''' item with no collection has no root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Guards the detached case so the next line cannot dereference Nothing.
            If (ParentCollection Is Nothing ) Then Return Nothing
            ' Delegates upward rather than storing a root on the item.
            Return ParentCollection.RootViewModel
        End Get
    End Property


    ''' <summary>
    ''' Sets state in a fixed order. The collection link comes first because Me.ParentCollection is
    ''' the property, not the same-named parameter, and it reads ParentListCollection back. Model,
    ''' lookup and flags follow, then the attach step, and InitialiseViewModel runs last so it sees
    ''' a fully wired item.
    ''' </summary>
    Public Sub New(ParentCollection As ViewModels.CustomerAssociationViewModelCollection, Attach As Boolean, ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        ' The base constructor runs before any field here is assigned.
        MyBase.New
        ' Must come first: the attach step reads it back through the ParentCollection property.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional operator lets a Nothing collection through, leaving ParentViewModel
        ' Nothing instead of throwing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' Stored untyped; ItemModel casts it to the association model on every read, so a model of
        ' another type fails only when first read.
        Me.ItemModelBase = ItemModel
        ' Optional lookup that supplies field values until a model is loaded.
        Me.LKViewModel = LKViewModel
        ' Decides whether setters also flag the collection and whether the item is added to it
        ' below.
        Me.Attached = Attach
        ' Passed through unchanged from the optional argument, which defaults to False.
        Me.ComplexViewModel = ComplexViewModel


        ' Attach True needs a real collection: otherwise Me.ParentCollection is Nothing and
        ' VmList.Add throws a NullReferenceException. Each construction with Attach True adds one
        ' entry, so building the same row twice lists it twice.
        If (Attach) Then Me.ParentCollection.VmList.Add(Me)

        ' A fixed plural description of the item type, set before initialisation runs.
        Me.ItemTypeDsc = "CustomerAssociations"
        ' Called last so initialisation sees collection, parent, model, lookup and flags already
        ' set.
        Me.InitialiseViewModel()

    End Sub


    ''' <summary>
    ''' Builds a fresh lookup view model around a new lookup model and installs it as the base
    ''' LKViewModel, replacing any lookup that was there.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Declared with the concrete lookup type so its model property can be set before it is
        ' stored untyped.
        Dim NewLKViewModel As LKCustomerAssociationViewModel

        ' A new instance each call, so no lookup state is shared between items.
        NewLKViewModel = New LKCustomerAssociationViewModel
        ' Gives the lookup a model object of its own to read values from.
        NewLKViewModel.LKCustomerAssociationModel = New Models.LKCustomerAssociationModel

        ' Assigned through MyBase so the typed LKCustomerAssociationViewModel property reads back
        ' this instance.
        MyBase.LKViewModel = NewLKViewModel
    End Sub


    Private m_CustomerID_CustomerLK As ViewModels.LKCustomerViewModel

    ''' <summary>
    ''' Property CustomerNo.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "CustomerNo")>
    Public ReadOnly Property CustomerID_CustomerNo As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {1abd17bd-5be6-4102-94bb-ee8657b99930}
            ' *** User code to here ******************* {1abd17bd-5be6-4102-94bb-ee8657b99930}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the CustomerNo value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Design mode shows a sample value of 1 without touching any lookup.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Values come only from CustomerID_CustomerLK. There is no ItemModel branch, so
                ' these properties mirror the linked customer and cannot be set here.
                Return CustomerID_CustomerLK.CustomerNo
            Else
                ' Without a customer lookup the Integer default 0 is returned, and the View-mode
                ' rule below treats 0 as empty.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked customer number.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNo_Label As String
        Get
            Dim LabelStr As String = ""
            ' The user hook receives the prefixed property name, "CustomerID_CustomerNo".
            If UserGetLabelDsc(NameOf(CustomerID_CustomerNo), LabelStr) = False Then
                ' The language lookup receives the bare column name "CustomerNo", so this
                ' translation is shared with any other place that uses that key.
                LabelStr = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If

            ' Returns hook text or translation.
            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Lookup fields add a View-mode rule to the usual visibility order: empty values are hidden.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNo_Visible As Boolean
        Get
            ' Keyed by the prefixed property name, like the label hook.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_CustomerNo))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without a user verdict, behaviour depends on the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Only View mode applies an emptiness test; every other mode falls through
                        ' to visible.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: with no customer lookup the number reads 0, so in View mode
                            ' the row is hidden; in any other mode it stays visible.
                            If (Me.CustomerID_CustomerNo = 0) Then Return False
                    End Select

                    ' Reached in non-View modes and for non-zero numbers.
                    Return True
                Case Else
                    ' Unrecognised verdicts hide the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property CustomerKey.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "CustomerKey", MaxLength:=128)>
    Public ReadOnly Property CustomerID_CustomerKey As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {fd3d1600-bb27-4f4b-bb0b-0cb6e69c5129}
            ' *** User code to here ******************* {fd3d1600-bb27-4f4b-bb0b-0cb6e69c5129}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the CustomerKey value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Design mode returns placeholder text so the field has visible content.
                Return CStr("(CustomerKey Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' The key text is passed through as the lookup holds it; the attribute's MaxLength
                ' of 128 is not applied here.
                Return CustomerID_CustomerLK.CustomerKey
            Else
                ' Nothing, not "", when there is no customer lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked customer key.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerKey_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_CustomerKey".
            If UserGetLabelDsc(NameOf(CustomerID_CustomerKey), LabelStr) = False Then
                ' Language key "CustomerKey" with default "Customer Key".
                LabelStr = XperiosLanguage.GetLanguageString("CustomerKey", "Customer Key")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the customer key, hidden in View mode when empty.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerKey_Visible As Boolean
        Get
            ' User verdict first, keyed by the prefixed property name.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_CustomerKey))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode is the only mode with a rule.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as "", so both an empty key and
                            ' the Nothing returned without a lookup hide the field in View mode.
                            If (Me.CustomerID_CustomerKey = "") Then Return False
                    End Select

                    ' Non-empty keys, and all non-View modes, are visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property DatabaseMinorVersion.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "DatabaseMinorVersion")>
    Public ReadOnly Property CustomerID_DatabaseMinorVersion As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {2e3e85cd-0627-453e-9973-a43f872233b4}
            ' *** User code to here ******************* {2e3e85cd-0627-453e-9973-a43f872233b4}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the DatabaseMinorVersion value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Sample value 1 at design time.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Read straight from the customer lookup.
                Return CustomerID_CustomerLK.DatabaseMinorVersion
            Else
                ' Integer default 0 when no customer lookup exists.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked minor version.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabaseMinorVersion_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed name for the hook.
            If UserGetLabelDsc(NameOf(CustomerID_DatabaseMinorVersion), LabelStr) = False Then
                ' Bare column name "DatabaseMinorVersion" for the language lookup.
                LabelStr = XperiosLanguage.GetLanguageString("DatabaseMinorVersion", "Database Minor Version")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the minor version.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabaseMinorVersion_Visible As Boolean
        Get
            ' The user verdict takes priority.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_DatabaseMinorVersion))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Falls back to the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A minor version of 0 is hidden in View mode, so a real version 0 is
                            ' hidden as well as a missing lookup.
                            If (Me.CustomerID_DatabaseMinorVersion = 0) Then Return False
                    End Select

                    ' Otherwise visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property SQLServer.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "SQLServer")>
    Public ReadOnly Property CustomerID_SQLServer As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {4e16ab2f-56b6-4f55-85f9-76eeff59f0b2}
            ' *** User code to here ******************* {4e16ab2f-56b6-4f55-85f9-76eeff59f0b2}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the SQLServer value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Sample 1 at design time.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Read from the customer lookup as an Integer.
                Return CustomerID_CustomerLK.SQLServer
            Else
                ' 0 when no lookup exists.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked SQLServer value.
    ''' </summary>
    Public ReadOnly Property CustomerID_SQLServer_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_SQLServer".
            If UserGetLabelDsc(NameOf(CustomerID_SQLServer), LabelStr) = False Then
                ' The default text here equals the key, "SQLServer", with no word split.
                LabelStr = XperiosLanguage.GetLanguageString("SQLServer", "SQLServer")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the SQLServer value.
    ''' </summary>
    Public ReadOnly Property CustomerID_SQLServer_Visible As Boolean
        Get
            ' Checks the user verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_SQLServer))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' 0 counts as empty in View mode and hides the row.
                            If (Me.CustomerID_SQLServer = 0) Then Return False
                    End Select

                    ' Visible in every other case that reaches this point.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property DatabasePool.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "DatabasePool")>
    Public ReadOnly Property CustomerID_DatabasePool As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {2df5803b-69ac-4be0-8e47-cf45f20ec2f5}
            ' *** User code to here ******************* {2df5803b-69ac-4be0-8e47-cf45f20ec2f5}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the DatabasePool value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Sample 1 at design time.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' The pool number comes from the customer lookup.
                Return CustomerID_CustomerLK.DatabasePool
            Else
                ' Default 0 without a lookup.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked pool.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePool_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_DatabasePool), LabelStr) = False Then
                ' Language key "DatabasePool", default "Database Pool".
                LabelStr = XperiosLanguage.GetLanguageString("DatabasePool", "Database Pool")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the pool value.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePool_Visible As Boolean
        Get
            ' User code can force Show even for a 0 pool.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_DatabasePool))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Otherwise the view mode decides.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A pool of 0 hides the row in View mode.
                            If (Me.CustomerID_DatabasePool = 0) Then Return False
                    End Select

                    ' Shown in edit-type modes regardless of value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property DatabasePassword.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "DatabasePassword", MaxLength:=128)>
    Public ReadOnly Property CustomerID_DatabasePassword As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {4f9c1504-13d0-45b8-8c2b-d1dd06b2c0e4}
            ' *** User code to here ******************* {4f9c1504-13d0-45b8-8c2b-d1dd06b2c0e4}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the DatabasePassword value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' At design time the password field shows placeholder text, not a real value.
                Return CStr("(DatabasePassword Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Returned as the lookup holds it; nothing in this getter masks the text.
                Return CustomerID_CustomerLK.DatabasePassword
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked database password.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePassword_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_DatabasePassword".
            If UserGetLabelDsc(NameOf(CustomerID_DatabasePassword), LabelStr) = False Then
                ' Language key "DatabasePassword".
                LabelStr = XperiosLanguage.GetLanguageString("DatabasePassword", "Database Password")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the database password.
    ''' </summary>
    Public ReadOnly Property CustomerID_DatabasePassword_Visible As Boolean
        Get
            ' A Hide verdict from user code removes it in every mode.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_DatabasePassword))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a verdict the view mode applies.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or Nothing hides it in View mode.
                            If (Me.CustomerID_DatabasePassword = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property CustomerPrefix.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "CustomerPrefix", MaxLength:=20)>
    Public ReadOnly Property CustomerID_CustomerPrefix As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {15eaa1c4-aff2-44c1-bb9c-d7d9b3fb2d76}
            ' *** User code to here ******************* {15eaa1c4-aff2-44c1-bb9c-d7d9b3fb2d76}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the CustomerPrefix value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder text at design time.
                Return CStr("(CustomerPrefix Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Prefix text from the lookup; the attribute allows up to 20 characters, but the
                ' getter does not check length.
                Return CustomerID_CustomerLK.CustomerPrefix
            Else
                ' Nothing when there is no lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked prefix.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerPrefix_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed name to the hook.
            If UserGetLabelDsc(NameOf(CustomerID_CustomerPrefix), LabelStr) = False Then
                ' Bare name "CustomerPrefix" to the language lookup.
                LabelStr = XperiosLanguage.GetLanguageString("CustomerPrefix", "Customer Prefix")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the prefix.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerPrefix_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_CustomerPrefix))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or missing prefix is hidden in View mode.
                            If (Me.CustomerID_CustomerPrefix = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property CustomerSuffix.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "CustomerSuffix", MaxLength:=20)>
    Public ReadOnly Property CustomerID_CustomerSuffix As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {214fbb55-61fd-4dec-a8b1-3826e3d39ea3}
            ' *** User code to here ******************* {214fbb55-61fd-4dec-a8b1-3826e3d39ea3}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the CustomerSuffix value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(CustomerSuffix Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Suffix text straight from the lookup, not trimmed or checked.
                Return CustomerID_CustomerLK.CustomerSuffix
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked suffix.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerSuffix_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key is the prefixed property name.
            If UserGetLabelDsc(NameOf(CustomerID_CustomerSuffix), LabelStr) = False Then
                ' Language key "CustomerSuffix", default "Customer Suffix".
                LabelStr = XperiosLanguage.GetLanguageString("CustomerSuffix", "Customer Suffix")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the suffix.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerSuffix_Visible As Boolean
        Get
            ' User verdict decides when present.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_CustomerSuffix))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Otherwise view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both hide the suffix in View mode.
                            If (Me.CustomerID_CustomerSuffix = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property AvailableTextMsgs.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "AvailableTextMsgs")>
    Public ReadOnly Property CustomerID_AvailableTextMsgs As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {8a6cfbd8-ec72-473b-9ae2-9c9ccebb2e8f}
            ' *** User code to here ******************* {8a6cfbd8-ec72-473b-9ae2-9c9ccebb2e8f}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the AvailableTextMsgs value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Sample count 1 at design time.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' The message count comes from the lookup with no adjustment.
                Return CustomerID_CustomerLK.AvailableTextMsgs
            Else
                ' 0 without a lookup.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the message count.
    ''' </summary>
    Public ReadOnly Property CustomerID_AvailableTextMsgs_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_AvailableTextMsgs".
            If UserGetLabelDsc(NameOf(CustomerID_AvailableTextMsgs), LabelStr) = False Then
                ' Default text "Available Text Msgs" keeps the abbreviation from the column name.
                LabelStr = XperiosLanguage.GetLanguageString("AvailableTextMsgs", "Available Text Msgs")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the message count.
    ''' </summary>
    Public ReadOnly Property CustomerID_AvailableTextMsgs_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_AvailableTextMsgs))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A count of 0 is hidden in View mode, whether it is a real zero or
                            ' the missing-lookup default.
                            If (Me.CustomerID_AvailableTextMsgs = 0) Then Return False
                    End Select

                    ' Non-zero counts are visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property CustomerNoTxt.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "CustomerNoTxt", MaxLength:=11)>
    Public ReadOnly Property CustomerID_CustomerNoTxt As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {48b54550-aee7-4ca4-b4e8-3c9e6f5746d4}
            ' *** User code to here ******************* {48b54550-aee7-4ca4-b4e8-3c9e6f5746d4}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the CustomerNoTxt value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder text at design time.
                Return CStr("(CustomerNoTxt Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' The textual customer number, kept separate from the Integer CustomerNo above.
                Return CustomerID_CustomerLK.CustomerNoTxt
            Else
                ' Nothing when no lookup exists.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the textual customer number.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNoTxt_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed property name to the hook.
            If UserGetLabelDsc(NameOf(CustomerID_CustomerNoTxt), LabelStr) = False Then
                ' Language key "CustomerNoTxt", default "Customer No Txt".
                LabelStr = XperiosLanguage.GetLanguageString("CustomerNoTxt", "Customer No Txt")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the textual number.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerNoTxt_Visible As Boolean
        Get
            ' The user hook can override.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_CustomerNoTxt))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Otherwise the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty text hides the field in View mode even when the Integer
                            ' CustomerNo is non-zero, because each field is tested on its own.
                            If (Me.CustomerID_CustomerNoTxt = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property MailDomain.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "MailDomain", MaxLength:=255)>
    Public ReadOnly Property CustomerID_MailDomain As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {1ea8b2ca-033d-4229-9a2b-34b0c0b5fc2c}
            ' *** User code to here ******************* {1ea8b2ca-033d-4229-9a2b-34b0c0b5fc2c}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the MailDomain value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder text at design time.
                Return CStr("(MailDomain Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Domain text as held by the lookup; the attribute allows up to 255 characters.
                Return CustomerID_CustomerLK.MailDomain
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the linked mail domain.
    ''' </summary>
    Public ReadOnly Property CustomerID_MailDomain_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_MailDomain".
            If UserGetLabelDsc(NameOf(CustomerID_MailDomain), LabelStr) = False Then
                ' Language key "MailDomain", default "Mail Domain".
                LabelStr = XperiosLanguage.GetLanguageString("MailDomain", "Mail Domain")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the mail domain.
    ''' </summary>
    Public ReadOnly Property CustomerID_MailDomain_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_MailDomain))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A missing domain is hidden in View mode.
                            If (Me.CustomerID_MailDomain = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property Status.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "Status")>
    Public ReadOnly Property CustomerID_Status As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {b40dbf78-058a-4524-a55d-89b1beb38d03}
            ' *** User code to here ******************* {b40dbf78-058a-4524-a55d-89b1beb38d03}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the Status value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Design mode uses 0 here instead of the sample 1 of most integer fields. At
                ' design time every flag test in CustomerID_Status_Formatted therefore fails, and
                ' the text is empty unless the user hook supplies one.
                Return CInt(0)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' The raw status bits come from the lookup.
                Return CustomerID_CustomerLK.Status
            Else
                ' 0 without a lookup, which means no flag is set.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Treats Status as a set of bit flags: each StatusEnum flag present adds its display name,
    ''' joined with " And " in the fixed order tested below. Example: a status with both the
    ''' Configured and the TestDatabase flags formats as "Configured And Test Database", and a
    ''' status with none of the tested flags gives "".
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Formatted As String
        Get
            ' Starts empty so the separator logic can test for a first entry.
            Dim ReturnStr As String = ""
            ' A True result means user code has already filled ReturnStr, and the built-in flag
            ' text is skipped entirely.
            If UserGetFormattedValue(NameOf(CustomerID_Status), ReturnStr) = False Then
                ' And masks the value with one flag, and any overlap counts; if a member covered
                ' several bits, one set bit would be enough for a match.
                If (Me.CustomerID_Status And Models.CustomerModel.StatusEnum.Unconfigured) <> 0 Then
                    ' The separator is added only once the string already has text, so a single
                    ' flag never gets a leading " And ".
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' Display names are fixed English text and do not go through the language
                    ' lookup.
                    ReturnStr = ReturnStr + "Unconfigured"
                End If
                ' Tested second, so "Configured" follows "Unconfigured" when both bits are
                ' present.
                If (Me.CustomerID_Status And Models.CustomerModel.StatusEnum.Configured) <> 0 Then
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' Appended after any earlier flag text.
                    ReturnStr = ReturnStr + "Configured"
                End If
                ' Third in the output order.
                If (Me.CustomerID_Status And Models.CustomerModel.StatusEnum.MaintenanceMode) <> 0 Then
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' The display text adds a space to the member name.
                    ReturnStr = ReturnStr + "Maintenance Mode"
                End If
                ' Fourth in the output order.
                If (Me.CustomerID_Status And Models.CustomerModel.StatusEnum.DemoDatabase) <> 0 Then
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' Appended with the separator when earlier flags matched.
                    ReturnStr = ReturnStr + "Demo Database"
                End If
                ' Fifth in the output order.
                If (Me.CustomerID_Status And Models.CustomerModel.StatusEnum.TestDatabase) <> 0 Then
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' Appended with the separator rule above.
                    ReturnStr = ReturnStr + "Test Database"
                End If
                ' Last flag tested, so it always comes at the end of the text.
                If (Me.CustomerID_Status And Models.CustomerModel.StatusEnum.EvaluationDatabase) <> 0 Then
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' Completes the joined list.
                    ReturnStr = ReturnStr + "Evaluation Database"
                End If
            End If

            ' Empty when no tested flag is set and no hook supplied text.
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Label for the status field.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Label As String
        Get
            Dim LabelStr As String = ""
            ' The hook receives "CustomerID_Status".
            If UserGetLabelDsc(NameOf(CustomerID_Status), LabelStr) = False Then
                ' The language key and default text are both "Status".
                LabelStr = XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the status field as a whole.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_Status))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A status of 0 (no flags) hides the field in View mode.
                            If (Me.CustomerID_Status = 0) Then Return False
                    End Select

                    ' Visible when any bit is set or in non-View modes.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-flag visibility for the Unconfigured option. It is keyed by a literal string rather than
    ''' NameOf, and without a user verdict it is always shown, whatever the view mode or the current
    ''' status value.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Unconfigured_Visible As Boolean
        Get
            ' The literal key must match what user code checks for this option.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Status_Unconfigured")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view-mode or value rule applies to flag options.
                    Return True
                Case Else
                    ' Unknown verdicts hide the option.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Configured option, same rules as the other flag options.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_Configured_Visible As Boolean
        Get
            ' Literal key "CustomerID_Status_Configured".
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Status_Configured")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown unless user code says otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the maintenance option.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_MaintenanceMode_Visible As Boolean
        Get
            ' Keyed by the literal option name.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Status_MaintenanceMode")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the demo option.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_DemoDatabase_Visible As Boolean
        Get
            ' The literal key follows the pattern property name, underscore, enum member.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Status_DemoDatabase")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the test option.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_TestDatabase_Visible As Boolean
        Get
            ' Literal key for user code.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Status_TestDatabase")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the evaluation option.
    ''' </summary>
    Public ReadOnly Property CustomerID_Status_EvaluationDatabase_Visible As Boolean
        Get
            ' Literal key for user code.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Status_EvaluationDatabase")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProvider.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProvider")>
    Public ReadOnly Property CustomerID_PaymentProvider As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {3c75e844-a3f1-4c53-be74-fe329b1b69ae}
            ' *** User code to here ******************* {3c75e844-a3f1-4c53-be74-fe329b1b69ae}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProvider value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Sample 1 at design time.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' The provider setting is read from the lookup as an Integer; it is not formatted
                ' as an enum here.
                Return CustomerID_CustomerLK.PaymentProvider
            Else
                ' 0 without a lookup.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the payment provider.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProvider_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed name to the hook.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProvider), LabelStr) = False Then
                ' Language key "PaymentProvider", default "Payment Provider".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProvider", "Payment Provider")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the payment provider.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProvider_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProvider))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A provider value of 0 hides the field in View mode.
                            If (Me.CustomerID_PaymentProvider = 0) Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProviderAPIUrl.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProviderAPIUrl", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {d0d6203f-c9b9-43d2-82ce-5d20328fe3ef}
            ' *** User code to here ******************* {d0d6203f-c9b9-43d2-82ce-5d20328fe3ef}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProviderAPIUrl value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder text at design time.
                Return CStr("(PaymentProviderAPIUrl Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' URL text from the lookup; the attribute allows 200 characters, but the format is
                ' not checked here.
                Return CustomerID_CustomerLK.PaymentProviderAPIUrl
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the provider API URL.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_PaymentProviderAPIUrl".
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProviderAPIUrl), LabelStr) = False Then
                ' The default text splits words only at lower-to-upper boundaries, giving "Payment
                ' Provider APIUrl".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProviderAPIUrl", "Payment Provider APIUrl")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the API URL.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderAPIUrl))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or missing URL hides it in View mode.
                            If (Me.CustomerID_PaymentProviderAPIUrl = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProviderPortalUrl.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProviderPortalUrl", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {3b616f74-a5a7-4030-bbba-b66096ceb356}
            ' *** User code to here ******************* {3b616f74-a5a7-4030-bbba-b66096ceb356}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProviderPortalUrl value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentProviderPortalUrl Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Portal URL from the lookup, passed through as held.
                Return CustomerID_CustomerLK.PaymentProviderPortalUrl
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the portal URL.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProviderPortalUrl), LabelStr) = False Then
                ' Language key "PaymentProviderPortalUrl".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProviderPortalUrl", "Payment Provider Portal Url")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the portal URL.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderPortalUrl))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when empty.
                            If (Me.CustomerID_PaymentProviderPortalUrl = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProviderClientKey.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProviderClientKey", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderClientKey As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {83e3dd45-e743-4b0c-ba14-cc1c583d4d91}
            ' *** User code to here ******************* {83e3dd45-e743-4b0c-ba14-cc1c583d4d91}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProviderClientKey value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentProviderClientKey Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Client key text straight from the lookup.
                Return CustomerID_CustomerLK.PaymentProviderClientKey
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the client key.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderClientKey_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_PaymentProviderClientKey".
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProviderClientKey), LabelStr) = False Then
                ' Language key "PaymentProviderClientKey".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProviderClientKey", "Payment Provider Client Key")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the client key.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderClientKey_Visible As Boolean
        Get
            ' The user hook can hide it in all modes.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderClientKey))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Otherwise view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty key hides it in View mode.
                            If (Me.CustomerID_PaymentProviderClientKey = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProviderServiceKey.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProviderServiceKey", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderServiceKey As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {79dd8cc7-b292-491c-bc37-a8ab8ee687f8}
            ' *** User code to here ******************* {79dd8cc7-b292-491c-bc37-a8ab8ee687f8}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProviderServiceKey value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentProviderServiceKey Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Service key text from the lookup.
                Return CustomerID_CustomerLK.PaymentProviderServiceKey
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the service key.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderServiceKey_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProviderServiceKey), LabelStr) = False Then
                ' Language key "PaymentProviderServiceKey".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProviderServiceKey", "Payment Provider Service Key")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the service key.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderServiceKey_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderServiceKey))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or Nothing hides it in View mode.
                            If (Me.CustomerID_PaymentProviderServiceKey = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProviderPassword.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProviderPassword", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentProviderPassword As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {3f132ed2-0780-46d3-93ba-aa531a7f5042}
            ' *** User code to here ******************* {3f132ed2-0780-46d3-93ba-aa531a7f5042}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProviderPassword value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentProviderPassword Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Password text as held by the lookup; the attribute limit is 100 characters.
                Return CustomerID_CustomerLK.PaymentProviderPassword
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the provider password.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderPassword_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_PaymentProviderPassword".
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProviderPassword), LabelStr) = False Then
                ' Language key "PaymentProviderPassword".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProviderPassword", "Payment Provider Password")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the provider password.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderPassword_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderPassword))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when empty.
                            If (Me.CustomerID_PaymentProviderPassword = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProviderRef.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProviderRef", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderRef As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {70b242f1-fa65-4cea-bae3-66004ed1f476}
            ' *** User code to here ******************* {70b242f1-fa65-4cea-bae3-66004ed1f476}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProviderRef value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentProviderRef Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Reference text from the lookup.
                Return CustomerID_CustomerLK.PaymentProviderRef
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the provider reference.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderRef_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProviderRef), LabelStr) = False Then
                ' Language key "PaymentProviderRef", default "Payment Provider Ref".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProviderRef", "Payment Provider Ref")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the provider reference.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderRef_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderRef))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty reference hides it in View mode.
                            If (Me.CustomerID_PaymentProviderRef = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property APIKey0.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "APIKey0")>
    Public ReadOnly Property CustomerID_APIKey0 As Guid
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {789f99ea-aa3f-4514-be56-cf46de748e54}
            ' *** User code to here ******************* {789f99ea-aa3f-4514-be56-cf46de748e54}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the APIKey0 value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Design mode parses a fixed placeholder GUID string.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' A non-nullable key read from the lookup.
                Return CustomerID_CustomerLK.APIKey0
            Else
                ' Without a lookup, the Guid default from CType(Nothing, Guid).
                Return CType(Nothing, Guid)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the first API key.
    ''' </summary>
    Public ReadOnly Property CustomerID_APIKey0_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_APIKey0".
            If UserGetLabelDsc(NameOf(CustomerID_APIKey0), LabelStr) = False Then
                ' The default text splits off the digit, giving "APIKey 0".
                LabelStr = XperiosLanguage.GetLanguageString("APIKey0", "APIKey 0")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first API key.
    ''' </summary>
    Public ReadOnly Property CustomerID_APIKey0_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_APIKey0))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No cases are listed, so unlike the other lookup fields this key has no
                    ' View-mode emptiness test and stays visible even without a lookup.
                    Select Case Me.ViewMode
                    End Select

                    ' Visible by default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property APIKey1.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "APIKey1")>
    Public ReadOnly Property CustomerID_APIKey1 As Guid?
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {8af951e9-9523-4dea-b6ec-02ae7410c641}
            ' *** User code to here ******************* {8af951e9-9523-4dea-b6ec-02ae7410c641}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the APIKey1 value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' The parsed GUID widens to a Guid? that has a value, so at design time HasValue
                ' is True and the field counts as present.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' The lookup's nullable key is returned as is, including a missing value.
                Return CustomerID_CustomerLK.APIKey1
            Else
                ' CType(Nothing, Guid?) is a nullable with no value, not a default GUID, which
                ' lets the View-mode rule tell a missing key apart.
                Return CType(Nothing, Guid?)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the second API key.
    ''' </summary>
    Public ReadOnly Property CustomerID_APIKey1_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_APIKey1), LabelStr) = False Then
                ' Default text "APIKey 1".
                LabelStr = XperiosLanguage.GetLanguageString("APIKey1", "APIKey 1")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the second API key.
    ''' </summary>
    Public ReadOnly Property CustomerID_APIKey1_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_APIKey1))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For a nullable key, empty means HasValue False: a missing lookup or
                            ' a stored Nothing hides it in View mode, while any GUID shows it.
                            If (CustomerID_APIKey1.HasValue = False) Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property APIKey2.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "APIKey2")>
    Public ReadOnly Property CustomerID_APIKey2 As Guid?
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {a32be8b8-c212-4e1a-8897-815b71b6c988}
            ' *** User code to here ******************* {a32be8b8-c212-4e1a-8897-815b71b6c988}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the APIKey2 value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Design-time placeholder with a value, as for APIKey1.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Nullable key from the lookup.
                Return CustomerID_CustomerLK.APIKey2
            Else
                ' No value when there is no lookup.
                Return CType(Nothing, Guid?)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the third API key.
    ''' </summary>
    Public ReadOnly Property CustomerID_APIKey2_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_APIKey2), LabelStr) = False Then
                ' Default text "APIKey 2".
                LabelStr = XperiosLanguage.GetLanguageString("APIKey2", "APIKey 2")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the third API key.
    ''' </summary>
    Public ReadOnly Property CustomerID_APIKey2_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_APIKey2))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when the nullable has no value.
                            If (CustomerID_APIKey2.HasValue = False) Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property Federated.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "Federated")>
    Public ReadOnly Property CustomerID_Federated As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {c24b5aca-2774-43ed-bea5-e10b8c5cddf3}
            ' *** User code to here ******************* {c24b5aca-2774-43ed-bea5-e10b8c5cddf3}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the Federated value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Design mode uses 0 for this single-choice field.
                Return CInt(0)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' The raw choice value from the lookup.
                Return CustomerID_CustomerLK.Federated
            Else
                ' 0 without a lookup.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Federated is a single choice, not a bit set: Select Case compares the whole value with each
    ''' named member, and a value matching none of them formats as "".
    ''' </summary>
    Public ReadOnly Property CustomerID_Federated_Formatted As String
        Get
            ' Starts empty, which is also the result for unknown values.
            Dim ReturnStr As String = ""
            ' User formatting, when present, replaces the built-in names.
            If UserGetFormattedValue(NameOf(CustomerID_Federated), ReturnStr) = False Then
                ' Compares the Integer field with the enum members, which converts them to
                ' numbers.
                Select Case Me.CustomerID_Federated
                    ' First named member.
                    Case Models.CustomerModel.FederatedEnum.None
                        ' Fixed English text, not translated.
                        ReturnStr = "None"
                    ' Second named member, mapped to its own fixed display text.
                    Case Models.CustomerModel.FederatedEnum.MyGovScot
                        ReturnStr = "MyGovScot"
                    ' Unknown values give "" rather than the raw number.
                    Case Else
                        ReturnStr = ""
                End Select
            End If

            ' Returns the chosen name or "".
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Label for the federated setting.
    ''' </summary>
    Public ReadOnly Property CustomerID_Federated_Label As String
        Get
            Dim LabelStr As String = ""
            ' Hook key "CustomerID_Federated".
            If UserGetLabelDsc(NameOf(CustomerID_Federated), LabelStr) = False Then
                ' Language key and default are both "Federated".
                LabelStr = XperiosLanguage.GetLanguageString("Federated", "Federated")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the federated setting.
    ''' </summary>
    Public ReadOnly Property CustomerID_Federated_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_Federated))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A value of 0 hides the field in View mode, the same emptiness rule
                            ' as the other integer fields, even if 0 is one of the named choices.
                            If (Me.CustomerID_Federated = 0) Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first choice option; always shown unless user code says otherwise.
    ''' </summary>
    Public ReadOnly Property CustomerID_Federated_None_Visible As Boolean
        Get
            ' Literal key for user code.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Federated_None")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view-mode rule for options.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the second choice option, same rules.
    ''' </summary>
    Public ReadOnly Property CustomerID_Federated_MyGovScot_Visible As Boolean
        Get
            ' Literal key built from property and member name.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Federated_MyGovScot")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property CustomerType.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "CustomerType")>
    Public ReadOnly Property CustomerID_CustomerType As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {e18fb82d-0c60-4f94-b208-dad34aaf0bca}
            ' *** User code to here ******************* {e18fb82d-0c60-4f94-b208-dad34aaf0bca}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the CustomerType value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Sample 1 at design time.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Raw type bits from the lookup.
                Return CustomerID_CustomerLK.CustomerType
            Else
                ' 0 without a lookup.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Built like the status text, with one difference: Invoiced and PayAsYouGo match on any shared
    ''' bit, while AnnualCommitment must have every bit of its member present, because its mask is
    ''' compared for equality.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_Formatted As String
        Get
            ' Empty start so the separator is skipped for the first match.
            Dim ReturnStr As String = ""
            ' User formatting, when present, replaces all built-in text.
            If UserGetFormattedValue(NameOf(CustomerID_CustomerType), ReturnStr) = False Then
                ' Any overlap with the Invoiced member counts as set.
                If (Me.CustomerID_CustomerType And Models.CustomerModel.CustomerTypeEnum.Invoiced) <> 0 Then
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' First name in the output order.
                    ReturnStr = ReturnStr + "Invoiced"
                End If
                ' Any overlap with PayAsYouGo counts.
                If (Me.CustomerID_CustomerType And Models.CustomerModel.CustomerTypeEnum.PayAsYouGo) <> 0 Then
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' The display text "Pay as You Go" uses its own spacing and case, not the
                    ' member name.
                    ReturnStr = ReturnStr + "Pay as You Go"
                End If
                ' Masking and then comparing for equality means every bit of AnnualCommitment must
                ' be present. If that member shared a bit with another flag, a value carrying only
                ' the shared bit would not print it.
                If (Me.CustomerID_CustomerType And Models.CustomerModel.CustomerTypeEnum.AnnualCommitment) = Models.CustomerModel.CustomerTypeEnum.AnnualCommitment Then
                    If ReturnStr <> "" Then ReturnStr = ReturnStr + " And "
                    ' Display text is the member name without spaces.
                    ReturnStr = ReturnStr + "AnnualCommitment"
                End If
            End If

            ' Empty when no type matched and no hook supplied text.
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Label for the customer type.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_CustomerType), LabelStr) = False Then
                ' Language key "CustomerType", default "Customer Type".
                LabelStr = XperiosLanguage.GetLanguageString("CustomerType", "Customer Type")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the customer type.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_CustomerType))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A type of 0 hides the field in View mode.
                            If (Me.CustomerID_CustomerType = 0) Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Invoiced option, shown by default.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_Invoiced_Visible As Boolean
        Get
            ' Literal key for user code.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_CustomerType_Invoiced")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the pay-as-you-go option, shown by default.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_PayAsYouGo_Visible As Boolean
        Get
            ' Literal key for user code.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_CustomerType_PayAsYouGo")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the annual commitment option, shown by default.
    ''' </summary>
    Public ReadOnly Property CustomerID_CustomerType_AnnualCommitment_Visible As Boolean
        Get
            ' Literal key for user code.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_CustomerType_AnnualCommitment")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property CurrentUserLicences.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "CurrentUserLicences")>
    Public ReadOnly Property CustomerID_CurrentUserLicences As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {8c3841d4-e7d2-4134-bec5-ad3f560501b1}
            ' *** User code to here ******************* {8c3841d4-e7d2-4134-bec5-ad3f560501b1}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the CurrentUserLicences value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Sample 1 at design time.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Licence count from the lookup.
                Return CustomerID_CustomerLK.CurrentUserLicences
            Else
                ' 0 without a lookup.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the user licence count.
    ''' </summary>
    Public ReadOnly Property CustomerID_CurrentUserLicences_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_CurrentUserLicences), LabelStr) = False Then
                ' Language key "CurrentUserLicences".
                LabelStr = XperiosLanguage.GetLanguageString("CurrentUserLicences", "Current User Licences")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the user licence count.
    ''' </summary>
    Public ReadOnly Property CustomerID_CurrentUserLicences_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_CurrentUserLicences))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero licences are hidden in View mode.
                            If (Me.CustomerID_CurrentUserLicences = 0) Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property CurrentSupportLicences.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "CurrentSupportLicences")>
    Public ReadOnly Property CustomerID_CurrentSupportLicences As Integer
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {2ca8518b-a3a4-4dda-994f-fb1040155ebc}
            ' *** User code to here ******************* {2ca8518b-a3a4-4dda-994f-fb1040155ebc}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the CurrentSupportLicences value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Sample 1 at design time.
                Return CInt(1)
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Support licence count from the lookup.
                Return CustomerID_CustomerLK.CurrentSupportLicences
            Else
                ' 0 without a lookup.
                Return CType(Nothing, Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the support licence count.
    ''' </summary>
    Public ReadOnly Property CustomerID_CurrentSupportLicences_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_CurrentSupportLicences), LabelStr) = False Then
                ' Language key "CurrentSupportLicences".
                LabelStr = XperiosLanguage.GetLanguageString("CurrentSupportLicences", "Current Support Licences")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the support licence count.
    ''' </summary>
    Public ReadOnly Property CustomerID_CurrentSupportLicences_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_CurrentSupportLicences))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when 0.
                            If (Me.CustomerID_CurrentSupportLicences = 0) Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentFundCode.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentFundCode", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentFundCode As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {48b59059-cb89-4c3c-ac71-71f9369cb9ed}
            ' *** User code to here ******************* {48b59059-cb89-4c3c-ac71-71f9369cb9ed}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentFundCode value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentFundCode Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Fund code text from the lookup; the attribute allows 100 characters.
                Return CustomerID_CustomerLK.PaymentFundCode
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the fund code.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentFundCode_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentFundCode), LabelStr) = False Then
                ' Language key "PaymentFundCode".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentFundCode", "Payment Fund Code")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the fund code.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentFundCode_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentFundCode))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty code is hidden in View mode.
                            If (Me.CustomerID_PaymentFundCode = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentBudgetCode.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentBudgetCode", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentBudgetCode As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {c66ff0b7-c311-43d2-8396-297b34e6b855}
            ' *** User code to here ******************* {c66ff0b7-c311-43d2-8396-297b34e6b855}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentBudgetCode value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentBudgetCode Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' Budget code text from the lookup.
                Return CustomerID_CustomerLK.PaymentBudgetCode
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the budget code.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentBudgetCode_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentBudgetCode), LabelStr) = False Then
                ' Language key "PaymentBudgetCode".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentBudgetCode", "Payment Budget Code")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the budget code.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentBudgetCode_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentBudgetCode))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when empty.
                            If (Me.CustomerID_PaymentBudgetCode = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentVATCode.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentVATCode", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentVATCode As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {6a425215-6d77-41dc-91f7-644dd671d9f9}
            ' *** User code to here ******************* {6a425215-6d77-41dc-91f7-644dd671d9f9}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentVATCode value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentVATCode Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' VAT code text from the lookup.
                Return CustomerID_CustomerLK.PaymentVATCode
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the VAT code.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentVATCode_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentVATCode), LabelStr) = False Then
                ' The default text keeps "VATCode" joined, since the word split stops inside a run
                ' of capitals.
                LabelStr = XperiosLanguage.GetLanguageString("PaymentVATCode", "Payment VATCode")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the VAT code.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentVATCode_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentVATCode))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when empty.
                            If (Me.CustomerID_PaymentVATCode = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProviderAPIClientKey.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProviderAPIClientKey", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {fa5d537a-d43f-493e-bd14-fec37a1847e3}
            ' *** User code to here ******************* {fa5d537a-d43f-493e-bd14-fec37a1847e3}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProviderAPIClientKey value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentProviderAPIClientKey Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' API client key text from the lookup, separate from the portal client key above.
                Return CustomerID_CustomerLK.PaymentProviderAPIClientKey
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the API client key.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProviderAPIClientKey), LabelStr) = False Then
                ' Default text "Payment Provider APIClient Key".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProviderAPIClientKey", "Payment Provider APIClient Key")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the API client key.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderAPIClientKey))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View-mode fallback.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when empty.
                            If (Me.CustomerID_PaymentProviderAPIClientKey = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property PaymentProviderAPIPassword.
    ''' </summary>
    <Core.VSEditor("tblCustomer", "PaymentProviderAPIPassword", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword As String
        Get
            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** User code from here ***************** {23e071ee-e971-4153-ba25-053fab1e2c97}
            ' *** User code to here ******************* {23e071ee-e971-4153-ba25-053fab1e2c97}
            ''''''''''''''''''''''''''''''''''''''''''''
            'return either the PaymentProviderAPIPassword value from the model, or the Linked Item Value
            If IsDesignMode Then
                ' Placeholder at design time.
                Return CStr("(PaymentProviderAPIPassword Value)")
            ElseIf CustomerID_CustomerLK IsNot Nothing Then
                ' API password text from the lookup, separate from the provider password above.
                Return CustomerID_CustomerLK.PaymentProviderAPIPassword
            Else
                ' Nothing without a lookup.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the API password.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword_Label As String
        Get
            Dim LabelStr As String = ""
            ' Prefixed hook key.
            If UserGetLabelDsc(NameOf(CustomerID_PaymentProviderAPIPassword), LabelStr) = False Then
                ' Language key "PaymentProviderAPIPassword".
                LabelStr = XperiosLanguage.GetLanguageString("PaymentProviderAPIPassword", "Payment Provider APIPassword")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the API password.
    ''' </summary>
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword_Visible As Boolean
        Get
            ' User verdict first.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderAPIPassword))
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Then view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when empty.
                            If (Me.CustomerID_PaymentProviderAPIPassword = "") Then Return False
                    End Select

                    ' Visible otherwise.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The archive entry is keyed by the literal "CustomerID_Archive" for the user hook and by
    ''' "Archive" for the language lookup.
    ''' </summary>
    Public ReadOnly Property CustomerID_Archive_Label As String
        Get
            Dim LabelStr As String = ""
            ' A literal string, not NameOf, supplies the hook key.
            If UserGetLabelDsc("CustomerID_Archive", LabelStr) = False Then
                ' Key and default text are both "Archive".
                LabelStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the archive entry.
    ''' </summary>
    Public ReadOnly Property CustomerID_Archive_Visible As Boolean
        Get
            ' The same literal key as the label.
            Dim VisibleValue As Core.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID_Archive")
            Select Case VisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view-mode cases, so it is visible in every mode without a user verdict.
                    Select Case Me.ViewMode
                    End Select

                    ' Visible by default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Loads on demand: when a model is already present there is no server call and a new reply
    ''' context is returned; otherwise the parameterless GetItemAsync runs with a dependants mask of
    ''' 0.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' Tests only for presence, so a loaded but outdated model is not refreshed here.
        If (Me.ItemModel IsNot Nothing) Then
            ' A new reply context stands in for the fetch that was skipped.
            Return New Core.ServerReplyContext()
        End If
        ' Delegates the whole load, including the not-found handling, to GetItemAsync.
        Return  Await GetItemAsync
    End Function

    ''' <summary>
    ''' Uses the current CustomerAssociation as the ID. With no model loaded that value comes from
    ''' the lookup's ID, so an item built from a lookup row can load its full record this way.
    ''' </summary>
    Public Overrides async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' The task starts here and is awaited on the next line with nothing in between, so this
        ' behaves like awaiting directly.
        Dim Result As System.Threading.Tasks.Task(Of Core.ServerReplyContext) = GetItemAsync(Me.CustomerAssociation, IncludeDependantsMask)

        ' Passes the inner result through unchanged.
        Return  Await Result

    End Function

    ''' <summary>
    ''' Full load sequence: store the mask, ask UpdateRequiredAsync whether to proceed, load lookups
    ''' for a standalone item, run BeforeGetItem, fetch through the proxy, check the reply, assign
    ''' the model, load linked tables, run AfterGetItemAsync and finally clear Modified.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Core.ServerReplyContext)

        'make sure the loaded option is set based on the include dependants mask only else we will lose the ability to lazy load child table if needed
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync answers False nothing is fetched, ItemModel stays as it was,
        ' and a new default reply context is returned.
        If Await Me.UpdateRequiredAsync() = False Then Return New Core.ServerReplyContext

        'first we will load the lookup view model here
        'this can be removed if the lookups are handled via views
        If (Me.ParentCollection Is Nothing) Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        'this will allow for items to setup before the item is loaded
        Me.BeforeGetItem()

        ' Each load builds its own proxy from UseMaster; the second constructor argument is False
        ' for every proxy built in this class.
        Dim CustomerAssociationProxy As DataProxy.CustomerAssociationProxy = New DataProxy.CustomerAssociationProxy(Me.UseMaster, False)

        ' The proxy reply carries both a success flag and the model.
        Dim Result As Core.ServerModelReplyContext(Of Models.CustomerAssociationModel) = Await CustomerAssociationProxy.GetCustomerAssociationModelAsync(ID)
        ' Transport or server failures return here, before the model check below.
        If (Result.Success = False ) Then
            ' Converted to the plain reply type that callers expect.
            Return Result.ToServerReplyContext
        End If
        'update the model level to the current values
        If Result.Model Is Nothing = True Then
            ' A successful call with no model is turned into a failure, so callers see "not found"
            ' instead of success with an empty item. Example: an ID that matches no row produces
            ' "CustomerAssociation with ID" followed by that GUID and "not found".
            Result.ResultInformation = ""
            ' Marks the reply as failed even though the server call itself succeeded.
            Result.Success = False
            ' The message interpolates the requested ID; the other two error parts are left empty.
            Result.ErrorContext = New Core.ErrorContext($"CustomerAssociation with ID {ID} not found", "", "")
            ' Returns before ItemModel is touched, so a previously loaded model survives a failed
            ' reload.
            Return Result.ToServerReplyContext
        End If
        ' Assigned whole, so none of the field setters above run and no per-field change is
        ' reported for the loaded values.
        Me.ItemModel = Result.Model

        'lets load the linked tables if any
        Dim DoResult As Core.ServerReplyContext = Await LoadLinkedTablesAsync()

        'run any code after the load of the item
        Dim AfterResult As Core.ServerReplyContext = Await AfterGetItemAsync()

        ' Cleared last, after the linked-table and after-load steps, so changes they make do not
        ' leave a freshly loaded item dirty.
        Me.Modified = False

        ' The caller receives the outcome of the proxy fetch.
        Return Result.ToServerReplyContext
     End Function

     ''' <summary>
     ''' if you add a table relation this code must be adjusted
     ''' </summary>
     ''' <remarks></remarks>
    Protected Friend Async Function GetLinkedTablesAsync() As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' *** User code from here ****************


        Return Await Task.FromResult(New Core.ServerReplyContext)


    End Function

     ''' <summary>
     ''' this is an override to handle linked tables that are calls that need to be made for this view model in this case
     ''' </summary>
     ''' <remarks></remarks>
    Protected Overrides Async Function LoadLinkedTablesAsync() As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
        ' *** User code from here ****************


        Return Await Task.FromResult(New Core.ServerReplyContext)


    End Function

    ''' <summary>
    ''' Save pipeline with early exits. A failing before hook stops everything, a failing proxy
    ''' update skips the after hook and the lookup sync, and a failing after hook returns before
    ''' Modified is cleared, so after any failure the item stays marked modified.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of Core.ServerReplyContext)

        ' Declared outside the update block so the same proxy can be handed to UpdateLKDataAsync.
        Dim CustomerAssociationProxy As DataProxy.CustomerAssociationProxy

        'run any code before the update
        Dim BeforeResult As Core.ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        ' Nothing is sent to the server when the before hook fails.
        If BeforeResult.Success = False Then Return BeforeResult

            ' Built only after the before hook passed, with the same settings as in GetItemAsync.
            CustomerAssociationProxy = New DataProxy.CustomerAssociationProxy(Me.UseMaster, False)
            ' The whole model is sent in one update call.
            Dim Result As Core.ServerReplyContext = Await CustomerAssociationProxy.UpdateCustomerAssociationModelAsync(Me.ItemModel)
            ' On failure the after hook, the flag reset and the lookup sync are all skipped.
            If Result.Success = False Then Return Result

        'run any code after the update
            Dim AfterResult As Core.ServerReplyContext = Await Me.AfterUpdateUserCodeAsync
            ' A failing after hook also skips the flag reset and the lookup sync, even though the
            ' server update has already happened.
            If AfterResult.Success = False Then Return AfterResult


        ' Cleared only after both hooks and the update succeeded.
        Me.Modified = False

        'Now that we have possibly added or updated sql data for this process we will update any DDB table copies so they stay in sync
        Await Me.UpdateLKDataAsync(CustomerAssociationProxy)

        ' A successful save returns the after-hook result, so the hook can pass information back
        ' to the caller.
        Return AfterResult

    End Function

     ''' <summary>
     ''' Update the LK data store with any LK records for this item.
     ''' </summary>
     ''' <remarks></remarks>
    Public Async Function UpdateLKDataAsync(CustomerAssociationProxy As Tortenix.Xperios.DataProxy.CustomerAssociationProxy) As System.Threading.Tasks.Task

        ' Requires ItemModel to be set, since it is read without a Nothing check. Added or
        ' modified rows are written, deleted rows are removed, and a row that is neither causes no
        ' call.
        If Me.ItemModel.WasAddedOrModified Then
            ' A separate model is filled instead of sending ItemModel, so only the three key GUIDs
            ' reach the sync store.
            Dim LKModel As New Tortenix.Xperios.Models.CustomerAssociationModel
            ' Only the three GUID fields are set on the copy.
            With LKModel
                ' Goes through the view-model getter, which reads straight from ItemModel while a
                ' model is present.
                .CustomerAssociation = Me.CustomerAssociation
                ' The customer reference at the time of the save.
                .CustomerID = Me.CustomerID
                ' The third GUID, read the same way.
                .ZendevioID = Me.ZendevioID
            End With

            'Update the LKCustomerAssociation in DDB
            Await CustomerAssociationProxy.UpdateCustomerAssociationToSyncAsync(True, LKModel)
        ElseIf Me.ItemModel.WasDeleted Then
            'Delete the LKCustomerAssociation in DDB
            Await CustomerAssociationProxy.DeleteCustomerAssociationToSyncAsync(True, Me.CustomerAssociation)
        End If

    End Function

    ''' <summary>
    ''' Has no custom lookups to fetch: it marks lookups as loaded and reports True, which
    ''' GetItemAsync stores in LookupsLoaded again for an item without a collection.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)

        'we load custom lks first then call the base class to load lks

        Me.LookupsLoaded = True

        ' A completed task is awaited, so the method finishes at once without any server call.
        Return Await Task.FromResult(True)


    End Function

End Class

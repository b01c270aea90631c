' Exposes one customer record to the UI as bindable properties. Each field has a value property
' plus _Label, _Visible and _ToolTip companions, and the nullable API keys also have an _IsChecked
' toggle. Reads check design mode first, then ItemModel when it is loaded, then
' LKCustomerViewModel by member name. Writes go only to ItemModel: the old value is captured,
' ChangePropertyValue applies the new one, notifications go out for the property and any companion
' that depends on it, and PropertyModified receives the old value. Labels, tooltips and visibility
' let user-level hooks override the defaults before falling back to language strings and view-mode
' rules.
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports SkiaSharp

Partial Public Class CustomerViewModel
    Implements IContactTypeViewModel

    Private _ContactViewModel As ContactViewModel

    Private m_ShowDecryptDatabsePassword As Boolean
    Private m_ShowDecryptedCustomerKey As Boolean

    ''' <summary>
    ''' Builds the Status picker items as enum/text pairs from CoreFunctions.GetEnumList, sorted by
    ''' display text rather than by enum value. The list is rebuilt on every read, so callers that
    ''' cache the result will not see later language changes.
    ''' </summary>
    Public ReadOnly Property StatusEnums As IEnumerable(Of KeyValuePair(Of Models.CustomerModel.StatusEnum, String))
        Get
            Dim EnumList As List(Of KeyValuePair(Of Models.CustomerModel.StatusEnum, String)) = CoreFunctions.GetEnumList(Of Models.CustomerModel.StatusEnum)()

            ' OrderBy on Value sorts the items by the text the user sees, so the order can change
            ' with the text returned by GetEnumList.
            Return EnumList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges a picker's selected item to the underlying Status enum. The picker binds the whole
    ''' pair, but only the Key is stored.
    ''' </summary>
    Public Property SelectedStatus As KeyValuePair(Of Models.CustomerModel.StatusEnum, String)
        Get
            ' If no pair's Key equals Status, FirstOrDefault returns a default KeyValuePair: Key
            ' is the enum's default and Value is Nothing. The picker then shows no matching item.
            Return StatusEnums.Where(Function(x) x.Key = Status).FirstOrDefault()
        End Get

        Set(value As KeyValuePair(Of Models.CustomerModel.StatusEnum, String))
            ' Only the Key is written to Status, so any Value text supplied by the caller is
            ' discarded.
            Status = value.Key
        End Set
    End Property

    ''' <summary>
    ''' Same construction as StatusEnums, for the Federated picker.
    ''' </summary>
    Public ReadOnly Property FederatedEnums As IEnumerable(Of KeyValuePair(Of Models.CustomerModel.FederatedEnum, String))
        Get
            Dim EnumList As List(Of KeyValuePair(Of Models.CustomerModel.FederatedEnum, String)) = CoreFunctions.GetEnumList(Of Models.CustomerModel.FederatedEnum)()

            Return EnumList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Federated is nullable, so the getter must handle the case where it has no value.
    ''' </summary>
    Public Property SelectedFederated As KeyValuePair(Of Models.CustomerModel.FederatedEnum, String)
        Get
            ' The HasValue test makes an unset Federated match no item, so the default pair is
            ' returned instead of comparing against Nothing.
            Return FederatedEnums.Where(Function(x) Federated.HasValue AndAlso x.Key = Federated.Value).FirstOrDefault()
        End Get

        Set(value As KeyValuePair(Of Models.CustomerModel.FederatedEnum, String))
            ' The setter always assigns a concrete enum value, so choosing from the picker cannot
            ' set Federated back to Nothing.
            Federated = value.Key
        End Set
    End Property

    ''' <summary>
    ''' Same construction as StatusEnums, for the CustomerType picker.
    ''' </summary>
    Public ReadOnly Property CustomerTypeEnums As IEnumerable(Of KeyValuePair(Of Models.CustomerModel.CustomerTypeEnum, String))
        Get
            Dim EnumList As List(Of KeyValuePair(Of Models.CustomerModel.CustomerTypeEnum, String)) = CoreFunctions.GetEnumList(Of Models.CustomerModel.CustomerTypeEnum)()

            Return EnumList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Maps the selected pair to CustomerType. A missing match yields the default pair, as in
    ''' SelectedStatus.
    ''' </summary>
    Public Property SelectedCustomerType As KeyValuePair(Of Models.CustomerModel.CustomerTypeEnum, String)
        Get
            Return CustomerTypeEnums.Where(Function(x) x.Key = CustomerType).FirstOrDefault()
        End Get

        Set(value As KeyValuePair(Of Models.CustomerModel.CustomerTypeEnum, String))
            CustomerType = value.Key
        End Set
    End Property

#Region "APIKey0:Guid"
    ''' <summary>
    ''' API Key for product authentication. First Key.
    ''' </summary>        
    <VSEditor("tblCustomer", "APIKey0")>
    Public Property APIKey0() As Guid
        Get
            ' The design-mode check comes before any model access, so a designer surface gets a
            ' fixed value without needing ItemModel or a lookup view model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A loaded ItemModel takes precedence over the lookup view model, even when both are
            ' present.
            If ItemModel IsNot Nothing Then
                Return ItemModel.APIKey0
            End If

            ' Falls back to the lookup view model, reading the member whose name NameOf produces.
            ' A renamed member on that type changes the key used here.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Guid)(NameOf(LKCustomerViewModel.APIKey0))

            ' For a Guid, Nothing converts to the structure's default value, not to a null
            ' reference.
            Return Nothing
        End Get

        Set(value As Guid)
            ' Writes are applied only when ItemModel exists. With only LKCustomerViewModel
            ' present, an assignment is silently ignored and the getter keeps returning the
            ' looked-up value.
            If ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
                ' can be given the value as it was before the change.
                Dim Current As Guid = ItemModel.APIKey0

                ' A notification is raised only when ChangePropertyValue reports that the value
                ' actually changed, which avoids redundant UI refreshes.
                If ChangePropertyValue(ItemModel.APIKey0, value, "APIKey0") Then
                    RaisePropertyChanged("APIKey0")
                End If

                ' PropertyModified is called whether or not the value changed, so its handler must
                ' tolerate a Current equal to the new value.
                PropertyModified("APIKey0", Current)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves the field caption in two stages: a user-defined label wins, otherwise the language
    ''' string for key "APIKey0", with the English text as the default.
    ''' </summary>
    Public ReadOnly Property APIKey0_Label As String
        Get
            Dim Desc As String = ""

            ' UserGetLabelDsc fills Desc through its argument when it returns True. On False, Desc
            ' is overwritten with the language string.
            If Not UserGetLabelDsc("APIKey0", Desc) Then
                Desc = XperiosLanguage.GetLanguageString("APIKey0", "APIKey 0")
            End If

            Return Desc
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility in order: a user-code Hide or Show result wins outright, and only
    ''' Notspecified falls through to the view-mode rules.
    ''' </summary>
    Public ReadOnly Property APIKey0_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("APIKey0")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    ' For APIKey0 the inner Select has only Case Else, so every view mode shows
                    ' the field when user code does not decide.
                    Select Case ViewMode

                        Case Else
                            Return True

                    End Select
            End Select

            ' This is reached only when UserCodeCheckVisibility returns a value outside the three
            ' handled cases, and such values hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. Otherwise the language string "APIKey0_ToolTip" is used, with
    ''' an English default.
    ''' </summary>
    Public ReadOnly Property APIKey0_ToolTip As String
        Get
            Dim Desc As String = UserDefinedToolTip("APIKey0")

            ' In VB the comparison with "" is also True when UserDefinedToolTip returns Nothing,
            ' so a missing tooltip falls through to the language string.
            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("APIKey0_ToolTip", "Enter APIKey 0")
            End If

            Return Desc
        End Get
    End Property
#End Region
#Region "APIKey1:Guid?"
    ''' <summary>
    ''' API Key for product authentication. Second Key.
    ''' </summary>        
    <VSEditor("tblCustomer", "APIKey1")>
    Public Property APIKey1() As Guid?
        Get
            ' In design mode the nullable key is given a value, so HasValue is True there.
            ' APIKey1_IsChecked then reads True and the field shows in EDIT mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' When ItemModel is loaded but has no APIKey1, Nothing is returned without
                ' consulting LKCustomerViewModel.
                If ItemModel.APIKey1.HasValue Then Return ItemModel.APIKey1

                Return Nothing
            End If

            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Guid?)(NameOf(LKCustomerViewModel.APIKey1))

            Return Nothing
        End Get

        Set(value As Guid?)
            ' Only a loaded ItemModel accepts writes, the same rule as for APIKey0.
            If ItemModel IsNot Nothing Then
                Dim Current As Guid? = ItemModel.APIKey1

                If ChangePropertyValue(ItemModel.APIKey1, value, "APIKey1") Then
                    RaisePropertyChanged("APIKey1")
                    ' APIKey1_Visible depends on APIKey1.HasValue in EDIT mode, so it is
                    ' re-evaluated whenever the key changes.
                    RaisePropertyChanged("APIKey1_Visible")
                End If

                PropertyModified("APIKey1", Current)
            End If
        End Set
    End Property

    Public ReadOnly Property APIKey1_Label As String
        Get
            Dim Desc As String = ""

            If Not UserGetLabelDsc("APIKey1", Desc) Then
                Desc = XperiosLanguage.GetLanguageString("APIKey1", "APIKey 1")
            End If

            Return Desc
        End Get
    End Property

    ''' <summary>
    ''' Acts as an on/off switch bound to whether APIKey1 has a value. It holds no state of its own.
    ''' </summary>
    Public Property APIKey1_IsChecked() As Boolean
        Get
            Return (APIKey1.HasValue)
        End Get
        Set(value As Boolean)
            ' Records whether a key was present before the switch is applied, for
            ' PropertyModified.
            Dim CurrentValue As Boolean = (APIKey1.HasValue)

            ' Setting the switch off clears the key. Setting it on assigns nothing, so IsChecked
            ' keeps reading False until a GUID is actually stored in APIKey1.
            If value = False Then
                APIKey1 = Nothing
            End If

            ' These notifications are raised even when nothing changed, for example when the
            ' switch is turned on with no key, so the bound controls re-read the unchanged state.
            RaisePropertyChanged("APIKey1_IsChecked")
            RaisePropertyChanged("APIKey1_Visible")

            ' PropertyModified receives the previous Boolean, not the previous GUID, under the
            ' name "APIKey1_IsChecked".
            PropertyModified("APIKey1_IsChecked", CurrentValue)
        End Set
    End Property

    ''' <summary>
    ''' Visibility follows the user hook first, then the view mode.
    ''' </summary>
    Public ReadOnly Property APIKey1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("APIKey1")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.EDIT
                            ' Worked example: in EDIT mode with APIKey1 = Nothing and no user
                            ' override, the result is False. After a key is assigned, the setter
                            ' raises APIKey1_Visible and the field reads True. Any other view mode
                            ' shows the field regardless.
                            If APIKey1.HasValue Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property APIKey1_ToolTip As String
        Get
            ' Tooltip lookup follows the same rule as APIKey0_ToolTip, with the key
            ' "APIKey1_ToolTip".
            Dim Desc As String = UserDefinedToolTip("APIKey1")

            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("APIKey1_ToolTip", "Enter APIKey 1")
            End If

            Return Desc
        End Get
    End Property
#End Region
#Region "APIKey2:Guid?"
    ''' <summary>
    ''' API Key Used for testing.|API Key for availiable testing.
    ''' </summary>        
    <VSEditor("tblCustomer", "APIKey2")>
    Public Property APIKey2() As Guid?
        Get
            ' As with APIKey1, design mode returns a value, so APIKey2 reads as set in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' An unset APIKey2 on a loaded ItemModel returns Nothing and does not fall back to
                ' the lookup view model.
                If ItemModel.APIKey2.HasValue Then Return ItemModel.APIKey2

                Return Nothing
            End If

            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Guid?)(NameOf(LKCustomerViewModel.APIKey2))

            Return Nothing
        End Get

        Set(value As Guid?)
            ' Writes need a loaded ItemModel. Without one the assignment has no effect.
            If ItemModel IsNot Nothing Then
                Dim Current As Guid? = ItemModel.APIKey2

                If ChangePropertyValue(ItemModel.APIKey2, value, "APIKey2") Then
                    RaisePropertyChanged("APIKey2")
                    ' APIKey2_Visible is raised together with APIKey2 because EDIT-mode visibility
                    ' depends on whether the key has a value.
                    RaisePropertyChanged("APIKey2_Visible")
                End If

                PropertyModified("APIKey2", Current)
            End If
        End Set
    End Property

    Public ReadOnly Property APIKey2_Label As String
        Get
            Dim Desc As String = ""

            If Not UserGetLabelDsc("APIKey2", Desc) Then
                Desc = XperiosLanguage.GetLanguageString("APIKey2", "APIKey 2")
            End If

            Return Desc
        End Get
    End Property

    ''' <summary>
    ''' Switch tied to APIKey2.HasValue, following the same rules as APIKey1_IsChecked: off clears
    ''' the key, and on leaves it unset until a value is stored.
    ''' </summary>
    Public Property APIKey2_IsChecked() As Boolean
        Get
            Return (APIKey2.HasValue)
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = (APIKey2.HasValue)

            ' Only False causes a write. A True assignment just raises the notifications and
            ' reports the prior state.
            If value = False Then
                APIKey2 = Nothing
            End If

            RaisePropertyChanged("APIKey2_IsChecked")
            RaisePropertyChanged("APIKey2_Visible")

            ' The prior Boolean state, not the prior key, is passed to PropertyModified.
            PropertyModified("APIKey2_IsChecked", CurrentValue)
        End Set
    End Property

    Public ReadOnly Property APIKey2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("APIKey2")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.EDIT
                            ' In EDIT mode the field is hidden while APIKey2 is Nothing and shown
                            ' once it has a value. Other modes always show it.
                            If APIKey2.HasValue Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property APIKey2_ToolTip As String
        Get
            Dim Desc As String = UserDefinedToolTip("APIKey2")

            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("APIKey2_ToolTip", "Enter APIKey 2")
            End If

            Return Desc
        End Get
    End Property
#End Region
#Region "AvailableTextMsgs:Integer"    
    <VSEditor("tblCustomer", "AvailableTextMsgs")>
    Public Property AvailableTextMsgs() As Integer
        Get
            ' Design mode returns 1 rather than 0, so the EDIT-mode rule in
            ' AvailableTextMsgs_Visible still shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.AvailableTextMsgs
            End If

            ' A customer that is shown only through the lookup view model gets its count from
            ' there by member name.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Integer)(NameOf(LKCustomerViewModel.AvailableTextMsgs))

            ' With neither model available the count reads 0, which hides the field in EDIT mode.
            Return 0
        End Get

        Set(value As Integer)
            ' Assignments are dropped when no ItemModel is loaded.
            If ItemModel IsNot Nothing Then
                Dim Current As Integer = ItemModel.AvailableTextMsgs

                ' Notification follows the change result, while PropertyModified below is always
                ' called with the prior count.
                If ChangePropertyValue(ItemModel.AvailableTextMsgs, value, "AvailableTextMsgs") Then
                    RaisePropertyChanged("AvailableTextMsgs")
                End If

                PropertyModified("AvailableTextMsgs", Current)
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTextMsgs_Label As String
        Get
            Dim Desc As String = ""

            If Not UserGetLabelDsc("AvailableTextMsgs", Desc) Then
                ' The default caption is used only when the user-level label lookup returns False.
                Desc = XperiosLanguage.GetLanguageString("AvailableTextMsgs", "Available Text Msgs")
            End If

            Return Desc
        End Get
    End Property

    Public ReadOnly Property AvailableTextMsgs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AvailableTextMsgs")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.EDIT
                            ' Worked example: in EDIT mode with no user override,
                            ' AvailableTextMsgs = 0 returns False and AvailableTextMsgs = 5
                            ' returns True. A negative count is not 0, so it is shown.
                            If AvailableTextMsgs = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select
            End Select

            ' Reached only for a user-code result that is not Hide, Show or Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property AvailableTextMsgs_ToolTip As String
        Get
            Dim Desc As String = UserDefinedToolTip("AvailableTextMsgs")

            ' An empty or Nothing user tooltip falls back to the language string.
            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("AvailableTextMsgs_ToolTip", "Enter Available Text Msgs")
            End If

            Return Desc
        End Get
    End Property
#End Region
#Region "CurrentSupportLicences:Integer"    
    <VSEditor("tblCustomer", "CurrentSupportLicences")>
    Public Property CurrentSupportLicences() As Integer
        Get
            ' The fixed design-mode value of 1 keeps the field visible under the EDIT-mode rule.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.CurrentSupportLicences
            End If

            ' The lookup fallback reads CurrentSupportLicences by member name from
            ' LKCustomerViewModel.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Integer)(NameOf(LKCustomerViewModel.CurrentSupportLicences))

            Return 0
        End Get

        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim Current As Integer = ItemModel.CurrentSupportLicences

                ' Uses the same capture, change and notify sequence as the other setters, and it
                ' also does nothing when ItemModel is Nothing.
                If ChangePropertyValue(ItemModel.CurrentSupportLicences, value, "CurrentSupportLicences") Then
                    RaisePropertyChanged("CurrentSupportLicences")
                End If

                PropertyModified("CurrentSupportLicences", Current)
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentSupportLicences_Label As String
        Get
            Dim Desc As String = ""

            If Not UserGetLabelDsc("CurrentSupportLicences", Desc) Then
                Desc = XperiosLanguage.GetLanguageString("CurrentSupportLicences", "Current Support Licences")
            End If

            Return Desc
        End Get
    End Property

    Public ReadOnly Property CurrentSupportLicences_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentSupportLicences")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.EDIT
                            ' In EDIT mode a licence count of 0 hides the field. Any non-zero
                            ' count, negative included, shows it.
                            If CurrentSupportLicences = 0 Then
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

    Public ReadOnly Property CurrentSupportLicences_ToolTip As String
        Get
            Dim Desc As String = UserDefinedToolTip("CurrentSupportLicences")

            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("CurrentSupportLicences_ToolTip", "Enter Current Support Licences")
            End If

            Return Desc
        End Get
    End Property
#End Region
#Region "CurrentUserLicences:Integer"    
    <VSEditor("tblCustomer", "CurrentUserLicences")>
    Public Property CurrentUserLicences() As Integer
        Get
            ' Design mode returns 1 so the EDIT-mode zero check does not hide the field in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.CurrentUserLicences
            End If

            ' The fallback reads CurrentUserLicences from the lookup view model when no ItemModel
            ' is loaded.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Integer)(NameOf(LKCustomerViewModel.CurrentUserLicences))

            Return 0
        End Get

        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim Current As Integer = ItemModel.CurrentUserLicences

                ' Only an actual change raises CurrentUserLicences. PropertyModified still
                ' receives the old count either way.
                If ChangePropertyValue(ItemModel.CurrentUserLicences, value, "CurrentUserLicences") Then
                    RaisePropertyChanged("CurrentUserLicences")
                End If

                PropertyModified("CurrentUserLicences", Current)
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentUserLicences_Label As String
        Get
            Dim Desc As String = ""

            If Not UserGetLabelDsc("CurrentUserLicences", Desc) Then
                Desc = XperiosLanguage.GetLanguageString("CurrentUserLicences", "Current User Licences")
            End If

            Return Desc
        End Get
    End Property

    Public ReadOnly Property CurrentUserLicences_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentUserLicences")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.EDIT
                            ' Worked example: EDIT mode with a count of 0 gives False, and with 3
                            ' gives True. Other view modes always give True when user code does
                            ' not decide.
                            If CurrentUserLicences = 0 Then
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

    Public ReadOnly Property CurrentUserLicences_ToolTip As String
        Get
            Dim Desc As String = UserDefinedToolTip("CurrentUserLicences")

            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("CurrentUserLicences_ToolTip", "Enter Current User Licences")
            End If

            Return Desc
        End Get
    End Property
#End Region
#Region "CustomerID:Guid"
    ''' <summary>
    ''' Customer ID
    ''' </summary>        
    <VSEditor("tblCustomer", "CustomerID")>
    Public Property CustomerID() As Guid
        Get
            ' The design-mode value is parsed from a constant, so the designer never touches the
            ' models.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.CustomerID
            End If

            ' The lookup fallback reads the member named ID, not CustomerID, so the two view
            ' models name this value differently.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Guid)(NameOf(LKCustomerViewModel.ID))

            Return Nothing
        End Get

        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim Current As Guid = ItemModel.CustomerID

                If ChangePropertyValue(ItemModel.CustomerID, value, "CustomerID") Then
                    RaisePropertyChanged("CustomerID")
                    ' CustomerID_CustomerIDLK is notified together with CustomerID because its
                    ' value is tied to this ID.
                    RaisePropertyChanged("CustomerID_CustomerIDLK")
                End If

                ' PropertyModified receives the previous ID even when ChangePropertyValue reports
                ' no change.
                PropertyModified("CustomerID", Current)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim Desc As String = ""

            If Not UserGetLabelDsc("CustomerID", Desc) Then
                Desc = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If

            Return Desc
        End Get
    End Property

    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    ' As with APIKey0, only Case Else exists here, so CustomerID is shown in every
                    ' view mode unless user code hides it.
                    Select Case ViewMode

                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property CustomerID_ToolTip As String
        Get
            Dim Desc As String = UserDefinedToolTip("CustomerID")

            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("CustomerID_ToolTip", "Enter Customer ID")
            End If

            Return Desc
        End Get
    End Property

#End Region
#Region "CustomerKey:String"
    ''' <summary>
    ''' EncryptionKey Is unique for each unit and methodically changed according to the hardware serial number.|Is unique and methodically changed according to the hardware serial number.
    ''' </summary>        
    <VSEditor("tblCustomer", "CustomerKey", MaxLength:=128)>
    Public Property CustomerKey() As String
        Get
            ' Design mode returns a literal text so the field has content in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(CustomerKey Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.CustomerKey
            End If

            ' With no ItemModel the key is read from LKCustomerViewModel. With neither model
            ' available the getter returns Nothing.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)(NameOf(LKCustomerViewModel.CustomerKey))

            Return Nothing
        End Get

        Set(value As String)
            ' A Nothing assignment is ignored before any model access, so the key can be cleared
            ' to an empty string but never to Nothing through this property.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then
                Dim Current As String = ItemModel.CustomerKey

                ' The MaxLength of 128 in the VSEditor attribute is not checked here, so a longer
                ' string reaches ChangePropertyValue unchanged.
                If ChangePropertyValue(ItemModel.CustomerKey, value, "CustomerKey") Then
                    RaisePropertyChanged("CustomerKey")
                End If

                PropertyModified("CustomerKey", Current)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerKey_Label As String
        Get
            Dim Desc As String = ""

            If Not UserGetLabelDsc("CustomerKey", Desc) Then
                Desc = XperiosLanguage.GetLanguageString("CustomerKey", "Customer Key")
            End If

            Return Desc
        End Get
    End Property

    Public ReadOnly Property CustomerKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerKey")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.EDIT
                            ' VB's = "" comparison is True for both an empty string and Nothing,
                            ' so in EDIT mode the field is hidden in either case.
                            If CustomerKey = "" Then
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

    Public ReadOnly Property CustomerKey_ToolTip As String
        Get
            Dim Desc As String = UserDefinedToolTip("CustomerKey")

            ' The language-string fallback applies when the user tooltip is empty or Nothing.
            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("CustomerKey_ToolTip", "Enter Customer Key")
            End If

            Return Desc
        End Get
    End Property
#End Region
#Region "CustomerNo:Integer"    
    <VSEditor("tblCustomer", "CustomerNo")>
    Public Property CustomerNo() As Integer
        Get
            ' Design mode returns 1, which keeps the field visible under the EDIT-mode zero check.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.CustomerNo
            End If

            ' Falls back to the lookup view model's CustomerNo when no ItemModel is loaded, and
            ' otherwise reads 0.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Integer)(NameOf(LKCustomerViewModel.CustomerNo))

            Return 0
        End Get

        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim Current As Integer = ItemModel.CustomerNo

                ' The usual sequence applies: notify only on a real change, then always report the
                ' prior number through PropertyModified.
                If ChangePropertyValue(ItemModel.CustomerNo, value, "CustomerNo") Then
                    RaisePropertyChanged("CustomerNo")
                End If

                PropertyModified("CustomerNo", Current)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerNo_Label As String
        Get
            Dim Desc As String = ""

            If Not UserGetLabelDsc("CustomerNo", Desc) Then
                Desc = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If

            Return Desc
        End Get
    End Property

    Public ReadOnly Property CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerNo")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.EDIT
                            ' Worked example: in EDIT mode, CustomerNo = 0 hides the field and
                            ' CustomerNo = 42 shows it. This holds only when
                            ' UserCodeCheckVisibility returns Notspecified.
                            If CustomerNo = 0 Then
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

    Public ReadOnly Property CustomerNo_ToolTip As String
        Get
            ' A user-defined tooltip wins. Otherwise the "CustomerNo_ToolTip" language string is
            ' used, with an English default.
            Dim Desc As String = UserDefinedToolTip("CustomerNo")

            If Desc = "" Then
                Desc = XperiosLanguage.GetLanguageString("CustomerNo_ToolTip", "Enter Customer No")
            End If

            Return Desc
        End Get
    End Property
#End Region

End Class

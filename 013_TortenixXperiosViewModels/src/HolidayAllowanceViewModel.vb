' Wraps one holiday allowance record for data binding. Four editable fields come from ItemModel,
' or from the lookup row when no model is held. Many read-only contact fields come from
' ContactID_ContactLK, and each field has a label, visibility, tooltip or formatted-text
' companion. Setters write into the model, raise change notifications and flag both the item and,
' when attached, the parent collection as Modified. GetItemAsync fetches a record through
' HolidayAllowanceProxy, replaces ItemModel and clears Modified. SaveDataAsync sends ItemModel
' back and then queues a sync entry through UpdateLKDataAsync. Every label, visibility and
' formatted value asks user code first through UserGetLabelDsc, UserCodeCheckVisibility or
' UserGetFormattedValue, and only then applies a built-in fallback.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.XperiosErrorHandler
Imports Tortenix.Xperios.EnumHelper

Partial Public Class HolidayAllowanceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Private slot typed as the contact lookup view model. The contact properties further down
    ''' read through the ContactID_ContactLK member rather than through this name.
    ''' </summary>
    Private m_ContactID_ContactLK As LKContactViewModel

#Region "Properties"

    ''' <summary>
    ''' The field setters use this to flag the parent collection when Attached is True, and
    ''' RootViewModel and GetItemAsync test it for Nothing. Inside the constructor a parameter has
    ''' the same name, so there this property is reached only as Me.ParentCollection.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As HolidayAllowanceViewModelCollection
        Get
            ' CType returns Nothing when there is no parent list, and throws for a parent list of
            ' another type.
            Return CType(ParentListCollection, HolidayAllowanceViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base member, so code typed as the base class does not reach this one. This one
    ''' reads and writes ItemModelBase.
    ''' </summary>
    Public Shadows Property ItemModel() As Models.HolidayAllowanceModel
        Get
            ' DirectCast throws if ItemModelBase holds any other model type, so only
            ' HolidayAllowanceModel instances may be assigned.
            Return DirectCast(ItemModelBase, Models.HolidayAllowanceModel)
        End Get
        Set(ByVal value As Models.HolidayAllowanceModel)
            ' Writes through the base slot, so base-class members that read ItemModelBase see the
            ' same model. The field getters test ItemModel for Nothing on every read, so assigning
            ' Nothing switches them over to the lookup row.
            ItemModelBase = value
        End Set
    End Property

#Region "Database Field Properties"

#Region "AllowanceDays"
    ''' <summary>
    ''' The attribute ties this property to table tblHolidayAllowance, column AllowanceDays. The
    ''' getter tries design mode, then ItemModel, then the lookup row, and the first source that
    ''' applies supplies the value.
    ''' </summary>
    <Core.VSEditor("tblHolidayAllowance", "AllowanceDays")>
    Public Property AllowanceDays() As Integer
        Get
            ' In the designer a fixed sample value is returned so layouts can render without data.
            If Bootstrapper.IsDesignMode Then
                ' Returned before ItemModel or the lookup row is touched, so the designer needs
                ' neither to be set.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' A loaded model always wins over the lookup row, even when both are present.
                Return ItemModel.AllowanceDays
            ElseIf LKHolidayAllowanceViewModel IsNot Nothing Then
                ' GetValue(Of Integer) reads the column named AllowanceDays from the lookup row
                ' and returns it as an Integer.
                Return LKHolidayAllowanceViewModel.GetValue(Of Integer)("AllowanceDays")
            Else
                ' Returning Nothing from an Integer gives 0. With neither a model nor a lookup row
                ' the field reads as 0, and in View mode it is hidden.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' With no ItemModel the assignment is dropped without notice, so values that come from
            ' the lookup row cannot be edited.
            If ItemModel IsNot Nothing Then
                ' Declared inside the ItemModel check, so the original value is only ever read
                ' from a model that exists.
                Dim OrigValue As Integer = ItemModel.AllowanceDays
                ' The notification is raised only when the value really changed. OrigValue is read
                ' first so PropertyModified receives the value from before the edit.
                If ChangePropertyValue(Of Integer)(ItemModel.AllowanceDays, value, "AllowanceDays") Then RaisePropertyChanged("AllowanceDays")

                ' The model is marked modified and the flags are set even when ChangePropertyValue
                ' reports no change. Assigning the current value therefore still counts as an
                ' edit.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only for attached items. A detached item tracks
                ' only its own Modified flag.
                If Attached Then ParentCollection.Modified = True
                ' Set on the item whether or not it is attached. GetItemAsync and a successful
                ' SaveDataAsync later set it back to False.
                Modified = True

                ' Called last, after the model value and both Modified flags are updated, so a
                ' handler that inspects the item sees the new value and Modified already True. The
                ' third argument is True in every PropertyModified call in this class.
                PropertyModified("AllowanceDays", OrigValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label text for AllowanceDays, chosen per call from the user label store or the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property AllowanceDays_Label() As String
        Get
            ' DataField is the key passed to the user label lookup. The language key on the
            ' fallback is written out separately, so changing one does not change the other.
            Dim DataField As String = "AllowanceDays"

            ' DbLabel is returned only when UserGetLabelDsc reports True. Whatever that call
            ' leaves in the variable then becomes the label, and the initial empty string is used
            ' only if the call reports success without changing it.
            Dim DbLabel As String = ""
            ' A label configured for this field name takes precedence. Otherwise the language
            ' string keyed "AllowanceDays" is used, with "Allowance Days" as its default text.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("AllowanceDays", "Allowance Days")

            ' Reached only when a user label was found for AllowanceDays.
            Return DbLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for AllowanceDays. It is re-evaluated on every read, so it follows the current
    ''' ViewMode and model value.
    ''' </summary>
    Public ReadOnly Property AllowanceDays_Visible() As Boolean
        Get
            ' User code decides first. Hide and Show are final, Notspecified falls back to the
            ' mode rule below, and any other result hides the field.
            Select Case UserCodeCheckVisibility("AllowanceDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is consulted only when user code returns Notspecified, so user code
                    ' can force an empty field to show even in View mode.
                    Select Case ViewMode
                        ' In View mode a zero value counts as empty and hides the field. In every
                        ' other mode the field stays visible. Example: AllowanceDays 0 is hidden
                        ' when viewing and shown when editing.
                        Case TortenixCoreEnums.EditModeEnum.View : If AllowanceDays = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the label lookup, the tooltip lookup returns its text directly rather than reporting
    ''' success separately. A user tooltip that is empty therefore cannot override the language
    ''' default.
    ''' </summary>
    Public ReadOnly Property AllowanceDays_ToolTip() As String
        Get
            '1. Check for User Defined Label Description (tblLabelDsc)
            Dim ToolTip As String = UserDefinedToolTip("AllowanceDays")
            ' Comparing with "" also treats a Nothing tooltip as absent, so both cases fall
            ' through to the language string.
            If ToolTip <> "" Then Return ToolTip

            'This is described in tblDatabaseHelp, if not included below
            Return XperiosLanguage.GetLanguageString("AllowanceDays_ToolTip", "Enter Allowance Days")
        End Get
    End Property
#End Region

#Region "AllowanceYear"
    ''' <summary>
    ''' Same read and write pattern as AllowanceDays, against column AllowanceYear of
    ''' tblHolidayAllowance.
    ''' </summary>
    <Core.VSEditor("tblHolidayAllowance", "AllowanceYear")>
    Public Property AllowanceYear() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed design-time sample, returned before any model or lookup access.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' The model's own AllowanceYear is returned whenever a model is held, whatever the
                ' lookup row contains.
                Return ItemModel.AllowanceYear
            ElseIf LKHolidayAllowanceViewModel IsNot Nothing Then
                ' Falls back to the AllowanceYear column of the lookup row when no model is
                ' loaded.
                Return LKHolidayAllowanceViewModel.GetValue(Of Integer)("AllowanceYear")
            Else
                ' Nothing converts to 0 for an Integer, so with neither source the year reads as 0
                ' and AllowanceYear_Visible hides it in View mode.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' With no model the new year is dropped without an error or notification, just as for
            ' AllowanceDays.
            If ItemModel IsNot Nothing Then
                ' OrigValue keeps the year from before the edit so it can be passed to
                ' PropertyModified afterwards.
                Dim OrigValue As Integer = ItemModel.AllowanceYear
                ' Example: with the model holding 6, setting 7 raises AllowanceYear and reports 6
                ' as the original. Setting 6 again raises nothing, but still marks the model and
                ' both flags.
                If ChangePropertyValue(Of Integer)(ItemModel.AllowanceYear, value, "AllowanceYear") Then RaisePropertyChanged("AllowanceYear")

                ' Marks the model itself, which UpdateLKDataAsync later checks through
                ' WasAddedOrModified when deciding what to queue for sync.
                ItemModel.MarkAsModified()
                ' ParentCollection is used without a Nothing check. This holds as long as an item
                ' with Attached True has a collection, which the constructor requires when Attach
                ' is True.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' Reports the year change with the pre-edit value. It runs even when the value did
                ' not change.
                PropertyModified("AllowanceYear", OrigValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for AllowanceYear. It follows the same user-label-first rule as the other labels.
    ''' </summary>
    Public ReadOnly Property AllowanceYear_Label() As String
        Get
            Dim DataField As String = "AllowanceYear"

            Dim DbLabel As String = ""
            ' Example: with no user label stored for AllowanceYear, the language key AllowanceYear
            ' is looked up with default text Allowance Year.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("AllowanceYear", "Allowance Year")

            ' Returned only when the user label lookup succeeded.
            Return DbLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for AllowanceYear. User code decides first, then the View-mode zero rule applies.
    ''' </summary>
    Public ReadOnly Property AllowanceYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowanceYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: in View mode, a record whose year is 0, or an item with neither
                        ' model nor lookup row, hides the field. A year of 7 shows it.
                        Case TortenixCoreEnums.EditModeEnum.View : If AllowanceYear = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: with no user tooltip, the key AllowanceYear_ToolTip is looked up with default text
    ''' Enter Allowance Year.
    ''' </summary>
    Public ReadOnly Property AllowanceYear_ToolTip() As String
        Get
            '1. Check for User Defined Label Description (tblLabelDsc)
            Dim ToolTip As String = UserDefinedToolTip("AllowanceYear")
            ' An empty or Nothing user tooltip falls through to the language default.
            If ToolTip <> "" Then Return ToolTip

            'This is described in tblDatabaseHelp, if not included below
            Return XperiosLanguage.GetLanguageString("AllowanceYear_ToolTip", "Enter Allowance Year")
        End Get
    End Property
#End Region

#Region "ContactID"
    ''' <summary>
    ''' The contact key of this allowance. It is stored in tblHolidayAllowance, and its setter
    ''' raises an extra notification for the contact lookup binding.
    ''' </summary>
    <Core.VSEditor("tblHolidayAllowance", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The model value is preferred over the lookup row whenever a model is present.
                Return ItemModel.ContactID
            ElseIf LKHolidayAllowanceViewModel IsNot Nothing Then
                ' Reads the lookup row's ContactID column as a Guid.
                Return LKHolidayAllowanceViewModel.GetValue(Of Guid)("ContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Without a model the new contact key is ignored, so an item shown only from a lookup
            ' row keeps its old contact.
            If ItemModel IsNot Nothing Then
                ' OrigValue captures the contact key before ChangePropertyValue writes the new one
                ' into the model.
                Dim OrigValue As Guid = ItemModel.ContactID
                If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then
                    ' Raised first, so bindings to ContactID refresh before those bound to the
                    ' lookup name.
                    RaisePropertyChanged("ContactID")
                    ' A second notification is raised under "ContactID_ContactIDLK", so anything
                    ' bound to that name refreshes along with ContactID. Neither is raised when
                    ' the value did not change.
                    RaisePropertyChanged("ContactID_ContactIDLK")
                End If

                ' The model is marked modified whether or not the key changed, matching the other
                ' setters.
                ItemModel.MarkAsModified()
                ' Only attached items push the change up to the parent collection.
                If Attached Then ParentCollection.Modified = True
                ' The item's own flag is set in every case where a model exists.
                Modified = True

                ' Handlers receive the previous contact key, so they can compare the old and new
                ' contact.
                PropertyModified("ContactID", OrigValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ContactID. It uses the same user-label-first rule as the other labels.
    ''' </summary>
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim DataField As String = "ContactID"

            Dim DbLabel As String = ""
            ' Example: with no user label, the language key ContactID is looked up with default
            ' text Contact ID.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")

            Return DbLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for ContactID. Only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            ' A Hide result from user code is the only way this field disappears in View mode.
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so ViewMode is read but never changes
                    ' the result.
                    Select Case ViewMode
                        ' ContactID has no View-mode rule, so it is shown when viewing even if
                        ' unset.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for ContactID. A non-empty user tooltip wins, otherwise ContactID_ToolTip is used
    ''' with default Enter Contact ID.
    ''' </summary>
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            '1. Check for User Defined Label Description (tblLabelDsc)
            Dim ToolTip As String = UserDefinedToolTip("ContactID")
            If ToolTip <> "" Then Return ToolTip

            'This is described in tblDatabaseHelp, if not included below
            Return XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
        End Get
    End Property
#End Region

#Region "HolidayAllowance"
    ''' <summary>
    ''' The record's own key. GetItemAsync without an ID and UpdateLKDataAsync both read it through
    ''' this property.
    ''' </summary>
    <Core.VSEditor("tblHolidayAllowance", "HolidayAllowance")>
    Public Property HolidayAllowance() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The model's key is used whenever a model is held.
                Return ItemModel.HolidayAllowance
            ElseIf LKHolidayAllowanceViewModel IsNot Nothing Then
                ' The lookup row stores this record's key under "ID", not under the property's own
                ' name.
                Return LKHolidayAllowanceViewModel.GetValue(Of Guid)("ID")
            Else
                ' Reached only outside design mode with neither model nor lookup row.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The key can be written like any other field. Writing it marks the item modified but
            ' does not fetch the record again.
            If ItemModel IsNot Nothing Then
                ' The old key is kept so PropertyModified can report it.
                Dim OrigValue As Guid = ItemModel.HolidayAllowance
                ' Only HolidayAllowance is raised on change. No second name is raised as it is for
                ' ContactID.
                If ChangePropertyValue(Of Guid)(ItemModel.HolidayAllowance, value, "HolidayAllowance") Then RaisePropertyChanged("HolidayAllowance")

                ' Marking the model lets a later save queue the changed key for sync through
                ' UpdateLKDataAsync.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' Reports the previous key to PropertyModified, with the same True argument as the
                ' other fields.
                PropertyModified("HolidayAllowance", OrigValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for HolidayAllowance, user label first.
    ''' </summary>
    Public ReadOnly Property HolidayAllowance_Label() As String
        Get
            Dim DataField As String = "HolidayAllowance"

            Dim DbLabel As String = ""
            ' Example: with no user label, the language key HolidayAllowance is looked up with
            ' default text Holiday Allowance.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("HolidayAllowance", "Holiday Allowance")

            Return DbLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the record key. It is hidden only on a Hide result from user code or an
    ''' unknown result.
    ''' </summary>
    Public ReadOnly Property HolidayAllowance_Visible() As Boolean
        Get
            ' A Show or Notspecified result from user code both show the key.
            Select Case UserCodeCheckVisibility("HolidayAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The record key is likewise shown in every mode, whatever its value.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for the record key. It falls back to HolidayAllowance_ToolTip with default Enter
    ''' Holiday Allowance.
    ''' </summary>
    Public ReadOnly Property HolidayAllowance_ToolTip() As String
        Get
            '1. Check for User Defined Label Description (tblLabelDsc)
            Dim ToolTip As String = UserDefinedToolTip("HolidayAllowance")
            If ToolTip <> "" Then Return ToolTip

            'This is described in tblDatabaseHelp, if not included below
            Return XperiosLanguage.GetLanguageString("HolidayAllowance_ToolTip", "Enter Holiday Allowance")
        End Get
    End Property
#End Region

#End Region

    ''' <summary>
    ''' CType throws if LKViewModel holds a lookup of another type. The four field getters consult
    ''' this only when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKHolidayAllowanceViewModel() As LKHolidayAllowanceViewModel
        Get
            ' Returns Nothing when no lookup row is attached. The field getters then fall through
            ' to their default values.
            Return CType(LKViewModel, LKHolidayAllowanceViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection, so every item of one collection reports the collection's
    ''' root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A detached item with no parent collection has no root.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.RootViewModel)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Base-class members are assigned from the arguments in a fixed order. Calling New(collection,
    ''' True, model) passes Nothing for the lookup and False for ComplexViewModel.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As HolidayAllowanceViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As Core.IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' Base construction completes before any member of this item is assigned.
        MyBase.New()

        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection rather than passed in, so an item and
        ' its collection share one parent.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' ItemModel is accepted as IBaseModel and stored unchecked. The ItemModel property's
        ' DirectCast throws later on read if the object is not a HolidayAllowanceModel.
        Me.ItemModelBase = ItemModel
        ' Me. is required here because the parameter has the same name as the member it sets. The
        ' same applies to the ItemModel and ComplexViewModel assignments.
        Me.LKViewModel = LKViewModel
        ' Attached decides whether the field setters also flag the parent collection.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attach needs a non-null ParentCollection, because it is used here without a check. With
        ' Attach False a Nothing collection is accepted, and ParentViewModel then stays Nothing.
        If Attach Then
            ' Me.ParentCollection is the cast property, not the parameter. The item registers
            ' itself in VmList, so constructing with Attach True is what places it in the
            ' collection's list.
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' A fixed description string for this item type, assigned before initialisation runs.
        ItemTypeDsc = "HolidayAllowances"
        ' Runs after all the fields above and ItemTypeDsc are assigned, so initialisation sees the
        ' parent links, model, lookup and attach state already in place.
        InitialiseViewModel()
    End Sub

#Region "Lookup ViewModel"

    ''' <summary>
    ''' After this runs, LKHolidayAllowanceViewModel returns the new instance, because the cast to
    ''' this lookup type succeeds.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Replaces any existing lookup view model with a new one over an empty lookup model.
        Dim NewViewModel As New LKHolidayAllowanceViewModel With {.LKHolidayAllowanceModel = New Models.LKHolidayAllowanceModel}
        ' Assigning the base member replaces the previous lookup, so field getters that fall back
        ' to the lookup row now read the new empty lookup model.
        LKViewModel = NewViewModel
    End Sub

#End Region

#Region "Standard Property Helpers"

#Region "ContactID_ContactLK"

#Region "ContactName"
    ''' <summary>
    ''' Contact fields from here on are read-only views of ContactID_ContactLK with no setters, so
    ''' reading or binding them never marks the item modified. The attribute names table tblContact
    ''' and records a length limit of 100.
    ''' </summary>
    <Core.VSEditor("tblContact", "ContactName", maxLength:=100)>
    Public ReadOnly Property ContactID_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows a placeholder that names the field, before the contact lookup
                ' is touched.
                Return "(ContactName Value)"
            Else
                ' ContactID_ContactLK may be Nothing, and the null-conditional then yields Nothing
                ' for this string.
                Return ContactID_ContactLK?.ContactName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactName_Label() As String
        Get
            Dim DataField As String = "ContactID_ContactName"

            Dim DbLabel As String = ""
            ' The label lookup uses the prefixed field name "ContactID_ContactName", but the
            ' language key drops the prefix. A label can be set for this view alone, while the
            ' fallback text is shared with "ContactName". The same split applies to every contact
            ' field below.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactName_Visible() As Boolean
        Get
            ' The visibility key keeps the ContactID_ prefix, matching the key used for the label
            ' lookup.
            Select Case UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In VB a Nothing string compares equal to "". The field is hidden when
                        ' viewing both when the contact has no name and when no contact is loaded.
                        ' The other text fields below follow the same rule.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_ContactName = "" Then Return False Else Return True
                        ' In Edit and other modes the contact name is shown whether or not it is
                        ' empty.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Individual"
    ''' <summary>
    ''' A flag taken from the contact. Its attribute passes no maxLength, unlike the text fields.
    ''' </summary>
    <Core.VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sees False, the same value as a missing contact.
                Return False
            Else
                ' With no contact loaded the flag reads as False.
                Return If(ContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Individual_Label() As String
        Get
            Dim DataField As String = "ContactID_Individual"

            Dim DbLabel As String = ""
            ' Example: with no user label for ContactID_Individual, the language key Individual is
            ' looked up with default text Individual.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Individual", "Individual")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Individual_Visible() As Boolean
        Get
            ' The key passed to user code is ContactID_Individual, not the bare column name.
            Select Case UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Boolean fields have no View-mode rule, so they are shown when viewing
                        ' even when False.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Title"
    ''' <summary>
    ''' Title is limited to 10 characters by its attribute, the shortest of the name fields.
    ''' </summary>
    <Core.VSEditor("tblContact", "Title", maxLength:=10)>
    Public ReadOnly Property ContactID_Title() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' Yields Nothing, not an empty string, when there is no contact. The VB & operator
                ' treats Nothing as empty, so concatenating it adds no text.
                Return ContactID_ContactLK?.Title
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Title_Label() As String
        Get
            Dim DataField As String = "ContactID_Title"

            Dim DbLabel As String = ""
            ' Example: with no user label, the language key Title is looked up with default text
            ' Title.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Title", "Title")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: a contact whose Title is Nothing or empty hides the field when
                        ' viewing. A Title of Dr shows it.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Title = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "FirstName"
    ''' <summary>
    ''' FirstName carries a length limit of 30 on its attribute. The getter returns the contact's
    ''' value unchanged, without trimming.
    ''' </summary>
    <Core.VSEditor("tblContact", "FirstName", maxLength:=30)>
    Public ReadOnly Property ContactID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Nothing when no contact lookup is loaded.
                Return ContactID_ContactLK?.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_FirstName_Label() As String
        Get
            Dim DataField As String = "ContactID_FirstName"

            Dim DbLabel As String = ""
            ' Example: with no user label for ContactID_FirstName, the language key FirstName is
            ' looked up with default text First Name.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("FirstName", "First Name")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A first name made only of spaces is not equal to an empty string, so it
                        ' still shows in View mode.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_FirstName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "MiddleName"
    ''' <summary>
    ''' MiddleName has the same limit of 30 as FirstName.
    ''' </summary>
    <Core.VSEditor("tblContact", "MiddleName", maxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                ' Passed through as stored on the contact, with no default applied.
                Return ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_MiddleName_Label() As String
        Get
            Dim DataField As String = "ContactID_MiddleName"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key MiddleName with default text Middle Name.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_MiddleName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: with ViewMode View, user code returning Notspecified and a
                        ' contact whose MiddleName is empty, the comparison is True and the field
                        ' is hidden.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_MiddleName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LastName"
    ''' <summary>
    ''' LastName is also limited to 30 characters by its attribute.
    ''' </summary>
    <Core.VSEditor("tblContact", "LastName", maxLength:=30)>
    Public ReadOnly Property ContactID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Nothing when no contact is loaded, which the View-mode rule treats as empty.
                Return ContactID_ContactLK?.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Label() As String
        Get
            Dim DataField As String = "ContactID_LastName"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key LastName with default text Last Name.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("LastName", "Last Name")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden when viewing only when the last name is empty or missing.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_LastName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "KnownAs"
    ''' <summary>
    ''' KnownAs is limited to 100 characters, the same as ContactName.
    ''' </summary>
    <Core.VSEditor("tblContact", "KnownAs", maxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                ' Read straight from the contact, with no fallback to the other name fields.
                Return ContactID_ContactLK?.KnownAs
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Label() As String
        Get
            Dim DataField As String = "ContactID_KnownAs"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key KnownAs with default text Known As.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_KnownAs = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Email"
    ''' <summary>
    ''' Email is limited to 100 characters by its attribute. The getter applies no validation or
    ''' formatting.
    ''' </summary>
    <Core.VSEditor("tblContact", "Email", maxLength:=100)>
    Public ReadOnly Property ContactID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' Nothing when the contact lookup is missing.
                Return ContactID_ContactLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Label() As String
        Get
            Dim DataField As String = "ContactID_Email"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Email with default text Email.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Email", "Email")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An empty or missing email hides the field in View mode.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Email = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "WorkEmail"
    ''' <summary>
    ''' WorkEmail also has a limit of 100 characters. It is kept separate from Email and never falls
    ''' back to it.
    ''' </summary>
    <Core.VSEditor("tblContact", "WorkEmail", maxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return ContactID_ContactLK?.WorkEmail
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Label() As String
        Get
            Dim DataField As String = "ContactID_WorkEmail"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key WorkEmail with default text Work Email.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_WorkEmail = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "WebSiteURL"
    ''' <summary>
    ''' WebSiteURL has the largest limit of the contact text fields apart from Notes and Tags: 256
    ''' characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "WebSiteURL", maxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                ' The stored text is returned as it is, with no URL parsing.
                Return ContactID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Label() As String
        Get
            Dim DataField As String = "ContactID_WebSiteURL"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key WebSiteURL with default text Web Site URL.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_WebSiteURL = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LandLine1"
    ''' <summary>
    ''' LandLine1 is limited to 20 characters, like the other phone fields.
    ''' </summary>
    <Core.VSEditor("tblContact", "LandLine1", maxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Read as plain text, so any formatting in the stored number is kept.
                Return ContactID_ContactLK?.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Label() As String
        Get
            Dim DataField As String = "ContactID_LandLine1"

            Dim DbLabel As String = ""
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_LandLine1 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LandLine2"
    ''' <summary>
    ''' Second landline, also limited to 20 characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "LandLine2", maxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                Return ContactID_ContactLK?.LandLine2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Label() As String
        Get
            Dim DataField As String = "ContactID_LandLine2"

            Dim DbLabel As String = ""
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_LandLine2 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Mobile1"
    ''' <summary>
    ''' First mobile number, limited to 20 characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "Mobile1", maxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return ContactID_ContactLK?.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Label() As String
        Get
            Dim DataField As String = "ContactID_Mobile1"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Mobile1 with default text Mobile 1.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Mobile1 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Mobile2"
    ''' <summary>
    ''' Second mobile number, limited to 20 characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "Mobile2", maxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            Else
                Return ContactID_ContactLK?.Mobile2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Label() As String
        Get
            Dim DataField As String = "ContactID_Mobile2"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Mobile2 with default text Mobile 2.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Mobile2 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "AddressLine1"
    ''' <summary>
    ''' AddressLine1 is limited to 50 characters, as are AddressLine2, Town and County.
    ''' </summary>
    <Core.VSEditor("tblContact", "AddressLine1", maxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' Each address part is read separately. No combined address text is built here.
                Return ContactID_ContactLK?.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Label() As String
        Get
            Dim DataField As String = "ContactID_AddressLine1"

            Dim DbLabel As String = ""
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_AddressLine1 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "AddressLine2"
    ''' <summary>
    ''' Second address line, limited to 50 characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "AddressLine2", maxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return ContactID_ContactLK?.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Label() As String
        Get
            Dim DataField As String = "ContactID_AddressLine2"

            Dim DbLabel As String = ""
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_AddressLine2 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Town"
    ''' <summary>
    ''' Town is limited to 50 characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "Town", maxLength:=50)>
    Public ReadOnly Property ContactID_Town() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return ContactID_ContactLK?.Town
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Label() As String
        Get
            Dim DataField As String = "ContactID_Town"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Town with default text Town.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Town", "Town")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Town = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "County"
    ''' <summary>
    ''' County is limited to 50 characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "County", maxLength:=50)>
    Public ReadOnly Property ContactID_County() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return ContactID_ContactLK?.County
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Label() As String
        Get
            Dim DataField As String = "ContactID_County"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key County with default text County.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("County", "County")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_County = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "PostCode"
    ''' <summary>
    ''' PostCode is limited to 10 characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "PostCode", maxLength:=10)>
    Public ReadOnly Property ContactID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return ContactID_ContactLK?.PostCode
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Label() As String
        Get
            Dim DataField As String = "ContactID_PostCode"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key PostCode with default text Post Code.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_PostCode = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "CountryCode"
    ''' <summary>
    ''' CountryCode is limited to 3 characters by its attribute.
    ''' </summary>
    <Core.VSEditor("tblContact", "CountryCode", maxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                ' The code text is returned as stored. No country name is looked up.
                Return ContactID_ContactLK?.CountryCode
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Label() As String
        Get
            Dim DataField As String = "ContactID_CountryCode"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key CountryCode with default text Country
            ' Code.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_CountryCode = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "CreatedDate"
    ''' <summary>
    ''' A non-nullable date, so a missing contact cannot yield Nothing here and a substitute value
    ''' is used instead.
    ''' </summary>
    <Core.VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate turns the fixed text into a Date for the designer.
                Return CDate("01-Jan-2000")
            Else
                ' Falls back to Date.MinValue when there is no contact. That is also the default
                ' Date value, so the View-mode test against Nothing hides it.
                Return If(ContactID_ContactLK?.CreatedDate, Date.MinValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the nullable dates below, a missing contact is not turned into an empty string here.
    ''' Date.MinValue itself is formatted.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted() As String
        Get
            ' Key passed to UserGetFormattedValue. It is the same key used for the label and
            ' visibility of this field.
            Dim DataField As String = "ContactID_CreatedDate"

            ' FormattedValue is returned only when UserGetFormattedValue reports True.
            Dim FormattedValue As String = ""
            ' A formatted value from user code takes precedence. Otherwise the date is shown as
            ' day, abbreviated month and two-digit year, and the month name follows the current UI
            ' culture.
            If UserGetFormattedValue(DataField, FormattedValue) Then Return FormattedValue

            'This is described in tblDatabaseHelp, if not included below
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Label() As String
        Get
            Dim DataField As String = "ContactID_CreatedDate"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key CreatedDate with default text Created
            ' Date.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")

            Return DbLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for CreatedDate. User code decides first, then the minimum-date rule applies in
    ''' View mode.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Nothing for a Date is Date.MinValue, so the minimum date counts as empty
                        ' when viewing.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_CreatedDate = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActiveToDate"
    ''' <summary>
    ''' A nullable date, so a contact with no end date and a missing contact both read as Nothing.
    ''' </summary>
    <Core.VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer gets a fixed date even though the real value can be Nothing.
                Return CDate("01-Jan-2000")
            Else
                ' Stays Nothing when the contact is missing or has no end date.
                Return ContactID_ContactLK?.ActiveToDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' In the pattern, dd is the two-digit day, MMM the abbreviated month name in the UI culture
    ''' and yy the last two digits of the year.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Formatted() As String
        Get
            ' The same key is used for the formatted value, the label and the visibility of
            ' ActiveToDate.
            Dim DataField As String = "ContactID_ActiveToDate"

            Dim FormattedValue As String = ""
            ' A user-supplied format wins even when the date is Nothing.
            If UserGetFormattedValue(DataField, FormattedValue) Then Return FormattedValue

            ' A missing date formats as "" and is never passed to the date pattern.
            If ContactID_ActiveToDate.HasValue Then
                'This is described in tblDatabaseHelp, if not included below
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
            Else
                ' Without a date the formatted text is empty, not the minimum date as for
                ' CreatedDate.
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Label() As String
        Get
            Dim DataField As String = "ContactID_ActiveToDate"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key ActiveToDate with default text Active To
            ' Date.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden when viewing only when there is no date. Any date, however early,
                        ' is shown.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_ActiveToDate Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ContactCategory"
    ''' <summary>
    ''' Held as an Integer, not as the enum type. The _Formatted property maps it back to names.
    ''' </summary>
    <Core.VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The enum member converts to Integer for the design-time return.
                Return ContactModel.ContactCategoryEnum.None
            Else
                ' A missing contact reads as category 0.
                Return If(ContactID_ContactLK?.ContactCategory, 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Example: a category equal to ContactCategoryEnum.Pupil formats as Pupil. A formatted value
    ''' from user code takes precedence over the name.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Formatted() As String
        Get
            Dim DataField As String = "ContactID_ContactCategory"

            Dim FormattedValue As String = ""
            ' User formatting can replace the enum name with any text.
            If UserGetFormattedValue(DataField, FormattedValue) Then Return FormattedValue

            'This is described in tblDatabaseHelp, if not included below
            Select Case ContactID_ContactCategory
                ' Each category formats as its enum member's name. A value matching none of them
                ' falls through to the empty string at the end.
                Case ContactModel.ContactCategoryEnum.None : Return "None"
                ' The cases are tested in order and the first match returns. Each member appears
                ' once, so order does not change the result.
                Case ContactModel.ContactCategoryEnum.User : Return "User"
                Case ContactModel.ContactCategoryEnum.XperiosTeacher : Return "XperiosTeacher"
                Case ContactModel.ContactCategoryEnum.Prospect : Return "Prospect"
                Case ContactModel.ContactCategoryEnum.Centre : Return "Centre"
                Case ContactModel.ContactCategoryEnum.Repairer : Return "Repairer"
                Case ContactModel.ContactCategoryEnum.Debtor : Return "Debtor"
                Case ContactModel.ContactCategoryEnum.ParentGuardian : Return "ParentGuardian"
                Case ContactModel.ContactCategoryEnum.Teacher : Return "Teacher"
                Case ContactModel.ContactCategoryEnum.XperiosCustomer : Return "XperiosCustomer"
                Case ContactModel.ContactCategoryEnum.Creditor : Return "Creditor"
                Case ContactModel.ContactCategoryEnum.Pupil : Return "Pupil"
                Case ContactModel.ContactCategoryEnum.Booker : Return "Booker"
                Case ContactModel.ContactCategoryEnum.School : Return "School"
                Case ContactModel.ContactCategoryEnum.XperiosUser : Return "XperiosUser"
            End Select

            ' Reached for any category value not listed above.
            Return ""
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Label() As String
        Get
            Dim DataField As String = "ContactID_ContactCategory"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key ContactCategory with default text Contact
            ' Category.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Category 0 counts as empty when viewing.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_ContactCategory = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_None_Visible() As Boolean
        Get
            ' The per-category visibility has no mode rule. It is shown unless user code hides it,
            ' and any result other than the three known ones hides it.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' There is one such property per listed category, keyed ContactID_ContactCategory_ followed by
    ''' the member name. They differ only in that key.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_User_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_School_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Notes"
    ''' <summary>
    ''' Notes carries a limit of 10000 characters, the largest in this class.
    ''' </summary>
    <Core.VSEditor("tblContact", "Notes", maxLength:=10000)>
    Public ReadOnly Property ContactID_Notes() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' The full notes text is returned without truncation.
                Return ContactID_ContactLK?.Notes
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Notes_Label() As String
        Get
            Dim DataField As String = "ContactID_Notes"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Notes with default text Notes.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Notes", "Notes")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Notes = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ZendevioContactID"
    ''' <summary>
    ''' A nullable key taken from the contact. It has no maxLength, since it is not text.
    ''' </summary>
    <Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A nullable key stays Nothing when the contact is missing or the field is unset.
                Return ContactID_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_ZendevioContactID_Label() As String
        Get
            Dim DataField As String = "ContactID_ZendevioContactID"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key ZendevioContactID with default text
            ' Zendevio Contact ID.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden when viewing only when Nothing.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_ZendevioContactID Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "BusinessType"
    ''' <summary>
    ''' A nullable key for the contact's business type. Only the key is exposed, not a name.
    ''' </summary>
    <Core.VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the contact is missing or has no business type.
                Return ContactID_ContactLK?.BusinessType
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_BusinessType_Label() As String
        Get
            Dim DataField As String = "ContactID_BusinessType"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key BusinessType with default text Business
            ' Type.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_BusinessType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only a missing value hides it when viewing. Any stored Guid shows the
                        ' field.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_BusinessType Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Longitude"
    ''' <summary>
    ''' Single-precision coordinate with no maxLength.
    ''' </summary>
    <Core.VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed design-time sample of 1.0.
                Return 1.0F
            Else
                ' With no contact the longitude reads as 0.0.
                Return If(ContactID_ContactLK?.Longitude, 0.0F)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Numeric text for the longitude, user format first.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Formatted() As String
        Get
            Dim DataField As String = "ContactID_Longitude"

            Dim FormattedValue As String = ""
            ' The fallback is the plain number formatted in the current culture. The decimal
            ' separator therefore follows CurrentCulture, not the UI culture used for dates.
            If UserGetFormattedValue(DataField, FormattedValue) Then Return FormattedValue

            'This is described in tblDatabaseHelp, if not included below
            Return String.Format("{0}", ContactID_Longitude)
        End Get
    End Property
    Public ReadOnly Property ContactID_Longitude_Label() As String
        Get
            Dim DataField As String = "ContactID_Longitude"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Longitude with default text Longitude.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Longitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Nothing for a Single is 0, so a longitude of exactly 0 is hidden when
                        ' viewing, as is the missing-contact case.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Longitude = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Latitude"
    ''' <summary>
    ''' Single-precision coordinate read like Longitude.
    ''' </summary>
    <Core.VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' With no contact the latitude reads as 0.0.
                Return If(ContactID_ContactLK?.Latitude, 0.0F)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Example: a latitude of 0.5 formats as 0.5 under a culture with a point decimal separator and
    ''' as 0,5 under one with a comma.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Formatted() As String
        Get
            Dim DataField As String = "ContactID_Latitude"

            Dim FormattedValue As String = ""
            ' User formatting, if supplied, replaces the plain number.
            If UserGetFormattedValue(DataField, FormattedValue) Then Return FormattedValue

            'This is described in tblDatabaseHelp, if not included below
            Return String.Format("{0}", ContactID_Latitude)
        End Get
    End Property
    Public ReadOnly Property ContactID_Latitude_Label() As String
        Get
            Dim DataField As String = "ContactID_Latitude"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Latitude with default text Latitude.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Latitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' As with longitude, a latitude of exactly 0 counts as empty when viewing.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Latitude = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "BlockAllCommunication"
    ''' <summary>
    ''' A flag from the contact. A missing contact reads as False.
    ''' </summary>
    <Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If() turns the Nothing produced by ?. into False.
                Return If(ContactID_ContactLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_BlockAllCommunication_Label() As String
        Get
            Dim DataField As String = "ContactID_BlockAllCommunication"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key BlockAllCommunication with default text
            ' Block All Communication.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Tags"
    ''' <summary>
    ''' Tags carries a limit of 4000 characters.
    ''' </summary>
    <Core.VSEditor("tblContact", "Tags", maxLength:=4000)>
    Public ReadOnly Property ContactID_Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' The tag text is returned as one string. It is not split here.
                Return ContactID_ContactLK?.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Label() As String
        Get
            Dim DataField As String = "ContactID_Tags"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Tags with default text Tags.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Tags", "Tags")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_Tags = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Archive"
    ''' <summary>
    ''' Archive has only a label and a visibility rule. There is no value property behind it.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Label() As String
        Get
            ' The key ContactID_Archive is used for both the label and the visibility lookups.
            Dim DataField As String = "ContactID_Archive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key Archive with default text Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "AnonymisedDate"
    ''' <summary>
    ''' Nullable date from the contact. It stays Nothing when the contact has not been anonymised or
    ''' is missing.
    ''' </summary>
    <Core.VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return ContactID_ContactLK?.AnonymisedDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for AnonymisedDate, using the same day-month-year pattern and UI culture as
    ''' the other dates.
    ''' </summary>
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted() As String
        Get
            Dim DataField As String = "ContactID_AnonymisedDate"

            Dim FormattedValue As String = ""
            If UserGetFormattedValue(DataField, FormattedValue) Then Return FormattedValue

            ' Only a present date is formatted. Otherwise the empty string below is returned.
            If ContactID_AnonymisedDate.HasValue Then
                'This is described in tblDatabaseHelp, if not included below
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Label() As String
        Get
            Dim DataField As String = "ContactID_AnonymisedDate"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key AnonymisedDate with default text
            ' Anonymised Date.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden when viewing only when there is no anonymised date.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_AnonymisedDate Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "UserArchive"
    ''' <summary>
    ''' The attribute passes an empty table name here, as it does for the other archive flags,
    ''' AccountNo, CustomerNo and SchoolName, unlike the tblContact fields above.
    ''' </summary>
    <Core.VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact reads as not archived.
                Return If(ContactID_ContactLK?.UserArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_UserArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_UserArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key UserArchive with default text User
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_UserArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DebtorArchive"
    ''' <summary>
    ''' Archive flag read from the contact, with an empty table name on the attribute.
    ''' </summary>
    <Core.VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Falls back to False when no contact is loaded.
                Return If(ContactID_ContactLK?.DebtorArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_DebtorArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_DebtorArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key DebtorArchive with default text Debtor
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_DebtorArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "SchoolArchive"
    ''' <summary>
    ''' Archive flag for the school category. It is read like the other archive flags.
    ''' </summary>
    <Core.VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ContactID_ContactLK?.SchoolArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_SchoolArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key SchoolArchive with default text School
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "CentreArchive"
    ''' <summary>
    ''' Archive flag for the centre category.
    ''' </summary>
    <Core.VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ContactID_ContactLK?.CentreArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_CentreArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key CentreArchive with default text Centre
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "TeacherArchive"
    ''' <summary>
    ''' Archive flag for the teacher category.
    ''' </summary>
    <Core.VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ContactID_ContactLK?.TeacherArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_TeacherArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key TeacherArchive with default text Teacher
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "BookerArchive"
    ''' <summary>
    ''' Archive flag for the booker category.
    ''' </summary>
    <Core.VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ContactID_ContactLK?.BookerArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_BookerArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_BookerArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key BookerArchive with default text Booker
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_BookerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "PupilArchive"
    ''' <summary>
    ''' Archive flag for the pupil category.
    ''' </summary>
    <Core.VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ContactID_ContactLK?.PupilArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_PupilArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_PupilArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key PupilArchive with default text Pupil
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_PupilArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "RepairerArchive"
    ''' <summary>
    ''' Archive flag for the repairer category.
    ''' </summary>
    <Core.VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ContactID_ContactLK?.RepairerArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_RepairerArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_RepairerArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key RepairerArchive with default text Repairer
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_RepairerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "CustomerArchive"
    ''' <summary>
    ''' Archive flag for the customer category.
    ''' </summary>
    <Core.VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ContactID_ContactLK?.CustomerArchive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerArchive_Label() As String
        Get
            Dim DataField As String = "ContactID_CustomerArchive"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key CustomerArchive with default text Customer
            ' Archive.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "AccountNo"
    ''' <summary>
    ''' AccountNo is text limited to 30 characters, not a number, so leading zeros are kept as
    ''' stored.
    ''' </summary>
    <Core.VSEditor("", "AccountNo", maxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                Return ContactID_ContactLK?.AccountNo
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_AccountNo_Label() As String
        Get
            Dim DataField As String = "ContactID_AccountNo"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key AccountNo with default text Account No.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An empty or missing account number hides the field when viewing.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_AccountNo = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "CustomerNo"
    ''' <summary>
    ''' An Integer customer number with no _Formatted companion. Bindings show the raw number.
    ''' </summary>
    <Core.VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed design-time sample of 1.
                Return 1
            Else
                ' With no contact the customer number reads as 0.
                Return If(ContactID_ContactLK?.CustomerNo, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerNo_Label() As String
        Get
            Dim DataField As String = "ContactID_CustomerNo"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key CustomerNo with default text Customer No.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_CustomerNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Nothing for an Integer is 0, so customer number 0 is hidden when
                        ' viewing.
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_CustomerNo = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "SchoolArea"
    ''' <summary>
    ''' Nullable area key whose attribute names table tblSchool rather than tblContact.
    ''' </summary>
    <Core.VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the contact is missing or has no school area.
                Return ContactID_ContactLK?.SchoolArea
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArea_Label() As String
        Get
            Dim DataField As String = "ContactID_SchoolArea"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key SchoolArea with default text School Area.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_SchoolArea Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "CentreArea"
    ''' <summary>
    ''' Nullable centre area key, also tied to tblSchool by its attribute.
    ''' </summary>
    <Core.VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ContactID_ContactLK?.CentreArea
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArea_Label() As String
        Get
            Dim DataField As String = "ContactID_CentreArea"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key CentreArea with default text Centre Area.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_CentreArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_CentreArea Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "TeacherArea"
    ''' <summary>
    ''' Nullable teacher area key, tied to tblSchool like the other area keys.
    ''' </summary>
    <Core.VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ContactID_ContactLK?.TeacherArea
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArea_Label() As String
        Get
            Dim DataField As String = "ContactID_TeacherArea"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key TeacherArea with default text Teacher
            ' Area.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_TeacherArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_TeacherArea Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "SchoolName"
    ''' <summary>
    ''' SchoolName is text limited to 100 characters, with an empty table name on its attribute.
    ''' </summary>
    <Core.VSEditor("", "SchoolName", maxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                Return ContactID_ContactLK?.SchoolName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolName_Label() As String
        Get
            Dim DataField As String = "ContactID_SchoolName"

            Dim DbLabel As String = ""
            ' Example: the fallback is the language key SchoolName with default text School Name.
            If Not UserGetLabelDsc(DataField, DbLabel) Then Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")

            Return DbLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditModeEnum.View : If ContactID_SchoolName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#End Region

    ''' <summary>
    ''' Shadows the base method, so code that holds this item as the base type calls the base
    ''' version instead.
    ''' </summary>
    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Tests only whether a model is held, not whether lookups or linked tables were loaded.
        If ItemModel Is Nothing Then
            ' Loads by the key that HolidayAllowance yields, which comes from the lookup row when
            ' there is no model. The dependants mask is 0.
            Return Await GetItemAsync(0)
        End If

        ' An item that is already loaded is not fetched again. The caller gets a new, empty reply
        ' context.
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' This overload takes no ID and forwards whatever key HolidayAllowance yields at call time,
    ''' together with the mask.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The two-argument overload below does all the work. This one adds no steps of its own.
        Return Await GetItemAsync(HolidayAllowance, IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' Fetches one record by key and makes it this item's model. The steps run in this order: mask,
    ''' update check, lookups, BeforeGetItem, fetch, linked tables, AfterGetItemAsync, then clearing
    ''' Modified.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'Include Dependants Mask
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Update Required
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()

        'Ensure Lookups are loaded
        If ParentCollection Is Nothing Then
            ' Lookups are loaded here only for an item with no parent collection. An item inside a
            ' collection does not load them itself.
            Dim ThisVic = Me
            ' ThisVic is simply Me. An exception from LoadLookupsAsync propagates through the
            ' Await before BeforeGetItem runs.
            ThisVic.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Runs only after the update check has passed and lookups are handled, and always before
        ' the fetch.
        BeforeGetItem()

        ' A new proxy is created for each fetch. It gets UseMaster and False, the same two
        ' arguments SaveDataAsync uses.
        Dim ModelReplyContext = Await New DataProxy.HolidayAllowanceProxy(UseMaster, False).GetHolidayAllowanceModelAsync(ID)
        If ModelReplyContext.Success = True Then
            ' The proxy can report success with no model. That case is turned into a failure with
            ' a not-found message, so callers only see Success when ItemModel is loaded.
            If ModelReplyContext.Model Is Nothing Then
                ' ResultInformation is cleared so that only the not-found error describes the
                ' failure.
                ModelReplyContext.ResultInformation = ""
                ' Success is set to False, so callers testing Success treat a missing record like
                ' any other failed fetch.
                ModelReplyContext.Success = False
                ' The message embeds the requested key through string interpolation, so each
                ' not-found error names the ID that was asked for.
                ModelReplyContext.ErrorContext = New ErrorContext($"HolidayAllowance with ID {ID} not found", "", "")
                ' At this point BeforeGetItem has already run, but LoadLinkedTablesAsync and
                ' AfterGetItemAsync have not.
                Return ModelReplyContext.ToServerReplyContext
            End If

            ' ItemModel is replaced only when a fetch succeeds and returns a model. On any failure
            ' the model already held, if any, stays in place.
            ItemModel = ModelReplyContext.Model
        Else
            ' A failed fetch is returned as it is, before linked tables or AfterGetItemAsync run.
            Return ModelReplyContext.ToServerReplyContext
        End If

        ' The replies from LoadLinkedTablesAsync and AfterGetItemAsync are not checked. A failure
        ' in either still leaves the proxy's successful reply as the result.
        Dim RC = Await LoadLinkedTablesAsync()
        ' Awaited after LoadLinkedTablesAsync, so AfterGetItemAsync sees the new model with its
        ' linked tables already loaded.
        Dim RC2 = Await AfterGetItemAsync()

        ' Cleared last, so a freshly loaded item starts unmodified even if the model assignment,
        ' the linked-table load or AfterGetItemAsync set the flag. Moving this earlier would let
        ' those steps leave the item flagged as changed.
        Modified = False

        ' Converts the proxy's successful reply, not the later RC or RC2 replies, into the result.
        Return ModelReplyContext.ToServerReplyContext()
    End Function
    ''' <summary>
    ''' Loads nothing and completes at once with a new, empty reply context.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function
    ''' <summary>
    ''' Loads nothing, so GetItemAsync always gets an empty reply context from this step.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' The save steps are chained. The proxy update runs only if BeforeUpdateUserCodeAsync
    ''' succeeded, and AfterUpdateUserCodeAsync only if the update succeeded. Modified is cleared
    ''' and sync is queued only after all three succeed. The reply returned is the first failing
    ''' one, or else the after-update reply.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' BeforeUpdateUserCodeAsync can stop the save by returning a failed reply. Nothing is then
        ' sent, and Modified keeps its value.
        Dim RC = Await BeforeUpdateUserCodeAsync()
        If RC.Success Then
            ' The same proxy instance is later passed to UpdateLKDataAsync, so the update and the
            ' sync queue use one proxy.
            Dim HolidayAllowanceProxy As New DataProxy.HolidayAllowanceProxy(UseMaster, False)
            ' Sends ItemModel itself with all its fields, unlike the four-field copy that
            ' UpdateLKDataAsync builds.
            RC = Await HolidayAllowanceProxy.UpdateHolidayAllowanceModelAsync(ItemModel)
            If RC.Success = True Then
                ' User code after the update runs only once the proxy reports success. Its reply
                ' becomes the result.
                RC = Await AfterUpdateUserCodeAsync()
                If RC.Success = True Then
                    ' Cleared before sync is queued, so an exception from UpdateLKDataAsync leaves
                    ' the item already marked as saved.
                    Modified = False

                    ' Runs only after a fully successful save, so a failed save never queues a
                    ' sync entry.
                    Await UpdateLKDataAsync(HolidayAllowanceProxy)
                End If
            End If
        End If

        ' Example: if the proxy update fails, RC holds that failure, AfterUpdateUserCodeAsync
        ' never runs and Modified stays True.
        Return RC
    End Function
    ''' <summary>
    ''' Queues the saved state for synchronisation. Added or modified is checked first and takes
    ''' precedence over deleted. An item that is neither queues nothing. ItemModel must not be
    ''' Nothing here.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(HolidayAllowanceProxy As DataProxy.HolidayAllowanceProxy) As Task
        ' WasAddedOrModified and WasDeleted are read from the model after the save. Their values
        ' at that moment decide what is queued.
        If ItemModel.WasAddedOrModified() Then
            ' A new model holding only the four table fields is sent, not ItemModel itself. The
            ' values are read through the properties, which read ItemModel because it is set.
            Dim HolidayAllowanceModel As New Models.HolidayAllowanceModel With {
                .HolidayAllowance = HolidayAllowance,
                .ContactID = ContactID,
                .AllowanceYear = AllowanceYear,
                .AllowanceDays = AllowanceDays
            }

            ' Both sync calls pass True as their first argument, the update here and the delete
            ' below.
            Await HolidayAllowanceProxy.UpdateHolidayAllowanceToSyncAsync(True, HolidayAllowanceModel)

        ElseIf ItemModel.WasDeleted Then
            ' A deletion sends only the key.
            Await HolidayAllowanceProxy.DeleteHolidayAllowanceToSyncAsync(True, HolidayAllowance)

        End If
    End Function

    ''' <summary>
    ''' Sets LookupsLoaded itself and returns True. GetItemAsync then assigns that same result
    ''' again, so both paths end with LookupsLoaded True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Leave a gap to add any code lookup loading
        LookupsLoaded = True

        ' Task.FromResult wraps the constant, so the method completes without awaiting any real
        ' work.
        Return Await Task.FromResult(True)
    End Function

#Region "Set Lookup ViewModels"


    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task

    End Function

#End Region

End Class

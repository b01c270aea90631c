' Wraps one row model for UI binding: each scalar property reads from and writes through to
' ItemModel, and companion _Label, _Visible, _ToolTip and, for the two nullable fields, _IsChecked
' properties supply display state for it. Every field write follows the same path:
' ChangePropertyValue, change notifications, then the model, the owning collection (when attached)
' and this item are flagged modified, and PropertyModified gets the old value. Seven child
' collections hang off the item as plain notifying properties that do not affect the modified
' flags. The constructor links the item to its collection and, when attached, adds it to the
' collection's VmList. The parent updateable and container view models are read through that
' collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' Adds typed access to the parent collection and row model, plus per-field logic, on top of the
''' list-item base type.
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContactViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

    ''' <summary>
    ''' Backing fields for the seven child collections exposed near the end; assigning them never
    ''' marks the item or its model modified.
    ''' </summary>
    Private m_Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection As Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection
    Private m_Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection As Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection
    Private m_Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection As Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection
    Private m_Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection As Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection
    Private m_Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection As Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection
    Private m_Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection As Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection
    Private m_Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection As Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection

    ''' <summary>
    ''' Typed view of ParentListCollection. CType throws if that value is another collection type,
    ''' and yields Nothing when no parent was assigned, which is what happens for items built in
    ''' design mode.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As Contact_SelectDashBoardSummaryByContactViewModelCollection
        Get
            Return CType(ParentListCollection, Contact_SelectDashBoardSummaryByContactViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase; Shadows hides the base member, so code holding this object as
    ''' the base type sees the untyped model. Every field getter and setter below goes through this
    ''' model, and each treats a Nothing model as having no data.
    ''' </summary>
    Public Shadows Property ItemModel As Contact_SelectDashBoardSummaryByContactModel
        Get
            Return CType(ItemModelBase, Contact_SelectDashBoardSummaryByContactModel)
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContactModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable contact key. In design mode the getter returns a fixed value without touching
    ''' ItemModel. On a real change the setter also raises ContactID_Visible, because in Browse mode
    ''' visibility depends on whether the ID is null.
    ''' </summary>
    <VSEditor("", "ContactID")>
    Public Property ContactID() As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
            Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ContactID Is Nothing Then Return Nothing
            Return ItemModel.ContactID
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' With no model the write is dropped silently: no notification and no modified flags.
            If ItemModel Is Nothing Then Exit Property
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value from before the change rather than the new one.
                Dim oldValue As System.Nullable(Of System.Guid) = ItemModel.ContactID
            ' The result only decides whether notifications fire; the bookkeeping after it runs
            ' even when the new value equals the old one, so assigning the same ID again still
            ' marks the model and the item modified.
            Dim changed = ChangePropertyValue(ItemModel.ContactID, value, NameOf(ContactID))
            If changed Then
                RaisePropertyChanged(NameOf(ContactID))
                 RaisePropertyChanged(NameOf(ContactID_Visible))
            End If
            ' Order: the model is flagged first, then the parent collection, but only when this
            ' item was attached to it, so a detached item leaves its collection's flag alone. Then
            ' the item itself is flagged, and finally the change is reported with the old value.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Nullable(Of System.Guid))((NameOf(ContactID)), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is asked first. When it returns True, the label variable is returned as it
    ''' stands after the call. Otherwise the language lookup is used, with the property name as key
    ''' and "Contact ID" as default text.
    ''' </summary>
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim label As String = ""
            Select Case UserGetLabelDsc(NameOf(ContactID), label)
                Case True
                    '-- do nothing
                Case False
                    Return XperiosLanguage.GetLanguageString((NameOf(ContactID)), "Contact ID")
            End Select
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state derived from the ID: the getter is True exactly when ContactID has a value.
    ''' Setting False clears ContactID through its setter, which runs the full modified bookkeeping.
    ''' Setting True leaves ContactID alone, so the getter keeps reading False until an ID is
    ''' assigned.
    ''' </summary>
    Public Property ContactID_IsChecked() As Boolean
        Get
            Return ContactID.HasValue
        End Get
        Set(value As Boolean)
                ' Read before clearing, so that unchecking an existing ID reports True as the
                ' previous state.
                Dim oldValue As Boolean = ContactID.HasValue
            If value = False Then
                ContactID = Nothing
            End If
            RaisePropertyChanged(NameOf(ContactID_IsChecked))
                RaisePropertyChanged(NameOf(ContactID_Visible))
                PropertyModified(Of Boolean)((NameOf(ContactID_IsChecked)), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility wins. For Default, the field is hidden
    ''' only in Browse mode when ContactID is null, and shown in every other view mode. Any other
    ''' enum value hides it. Example: Default in Browse with no ID gives False; Default in another
    ''' view mode with no ID gives True.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If ContactID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns only the user-defined tooltip for the field; unlike the label, there is no
    ''' language-lookup fallback.
    ''' </summary>
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip((NameOf(ContactID)))
            ' VB string equality treats Nothing as equal to "", so this assignment turns a Nothing
            ' result into an empty string and the getter never returns Nothing.
            If tooltip = "" Then tooltip = ""
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Text field passed straight through to the model. Unlike ContactID, a change raises only
    ''' DDAccountName itself, so bindings to DDAccountName_Visible are not told to re-read when the
    ''' name goes blank or gets filled.
    ''' </summary>
    <VSEditor("", "DDAccountName", MaxLength:=1)>
    Public Property DDAccountName() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
            Return "(DDAccountName Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DDAccountName
        End Get
        Set(value As String)
            ' Nothing is rejected before the model test, so a caller cannot null the name through
            ' this setter, while an empty string is accepted and goes through the normal change
            ' path. Either exit leaves all flags untouched.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
                Dim oldValue As String = ItemModel.DDAccountName
            Dim changed = ChangePropertyValue(ItemModel.DDAccountName, value, NameOf(DDAccountName))
            If changed Then
                RaisePropertyChanged(NameOf(DDAccountName))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)((NameOf(DDAccountName)), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same lookup order as ContactID_Label, with "DDAccount Name" as the default text.
    ''' </summary>
    Public ReadOnly Property DDAccountName_Label() As String
        Get
            Dim label As String = ""
            Select Case UserGetLabelDsc(NameOf(DDAccountName), label)
                Case True
                    '-- do nothing
                Case False
                    Return XperiosLanguage.GetLanguageString((NameOf(DDAccountName)), "DDAccount Name")
            End Select
            Return label
        End Get
    End Property

    Public ReadOnly Property DDAccountName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAccountName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Because VB compares Nothing equal to "", a null name hides the field in
                        ' Browse mode, and so does a missing model, whose getter returns Nothing.
                        If DDAccountName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDAccountName_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip((NameOf(DDAccountName)))
            If tooltip = "" Then tooltip = ""
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DDAccountName: Nothing writes are ignored, the getter returns Nothing
    ''' without a model, and only the value itself is announced on change.
    ''' </summary>
    <VSEditor("", "DDAccountNo", MaxLength:=1)>
    Public Property DDAccountNo() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
            Return "(DDAccountNo Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DDAccountNo
        End Get
        Set(value As String)
            ' A Nothing assignment exits here, so the stored account number can be set to "" but
            ' not to Nothing through this property.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
                Dim oldValue As String = ItemModel.DDAccountNo
            Dim changed = ChangePropertyValue(ItemModel.DDAccountNo, value, NameOf(DDAccountNo))
            If changed Then
                RaisePropertyChanged(NameOf(DDAccountNo))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)((NameOf(DDAccountNo)), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDAccountNo_Label() As String
        Get
            Dim label As String = ""
            Select Case UserGetLabelDsc(NameOf(DDAccountNo), label)
                Case True
                    '-- do nothing
                Case False
                    Return XperiosLanguage.GetLanguageString((NameOf(DDAccountNo)), "DDAccount No")
            End Select
            Return label
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing and "" both compare equal to "" here, so an unset account number
                        ' is hidden in Browse mode and shown otherwise.
                        If DDAccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip((NameOf(DDAccountNo)))
            If tooltip = "" Then tooltip = ""
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable amount. The setter has no null guard because Integer cannot be Nothing. Every
    ''' write, including one that sets the same number, marks the model and the item modified.
    ''' </summary>
    <VSEditor("", "DDAmount")>
    Public Property DDAmount() As Integer
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
            Return 1
            End If
            ' Returning Nothing from an Integer getter yields 0, so with no model the amount reads
            ' 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DDAmount
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
                Dim oldValue As Integer = ItemModel.DDAmount
            Dim changed = ChangePropertyValue(ItemModel.DDAmount, value, NameOf(DDAmount))
            If changed Then
                RaisePropertyChanged(NameOf(DDAmount))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)((NameOf(DDAmount)), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDAmount_Label() As String
        Get
            Dim label As String = ""
            Select Case UserGetLabelDsc(NameOf(DDAmount), label)
                Case True
                    '-- do nothing
                Case False
                    Return XperiosLanguage.GetLanguageString((NameOf(DDAmount)), "DDAmount")
            End Select
            Return label
        End Get
    End Property

    Public ReadOnly Property DDAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAmount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Zero counts as empty: in Browse mode an amount of 0, including the 0
                        ' read when there is no model, hides the field, while 5 or -5 shows it.
                        If DDAmount = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDAmount_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip((NameOf(DDAmount)))
            If tooltip = "" Then tooltip = ""
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Text field with the same rules as the two account fields: Nothing writes are ignored, and a
    ''' change notifies only DDSortCode, not its visibility.
    ''' </summary>
    <VSEditor("", "DDSortCode", MaxLength:=1)>
    Public Property DDSortCode() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
            Return "(DDSortCode Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DDSortCode
        End Get
        Set(value As String)
            ' Checked before the model test; an ignored Nothing write raises nothing and leaves
            ' the model unmarked.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
                Dim oldValue As String = ItemModel.DDSortCode
            Dim changed = ChangePropertyValue(ItemModel.DDSortCode, value, NameOf(DDSortCode))
            If changed Then
                RaisePropertyChanged(NameOf(DDSortCode))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)((NameOf(DDSortCode)), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDSortCode_Label() As String
        Get
            Dim label As String = ""
            Select Case UserGetLabelDsc(NameOf(DDSortCode), label)
                Case True
                    '-- do nothing
                Case False
                    Return XperiosLanguage.GetLanguageString((NameOf(DDSortCode)), "DDSort Code")
            End Select
            Return label
        End Get
    End Property

    Public ReadOnly Property DDSortCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDSortCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Blank or Nothing hides the sort code in Browse mode, because Nothing
                        ' compares equal to "".
                        If DDSortCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDSortCode_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip((NameOf(DDSortCode)))
            If tooltip = "" Then tooltip = ""
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Nullable integer. Like ContactID, a real change also raises DDStartDate_Visible so that
    ''' visibility is re-evaluated.
    ''' </summary>
    <VSEditor("", "DDStartDate")>
    Public Property DDStartDate() As System.Nullable(Of Integer)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
            Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            ' A null model value is returned as Nothing rather than being converted, so callers
            ' and DDStartDate_IsChecked can tell "no date" apart from 0.
            If ItemModel.DDStartDate Is Nothing Then Return Nothing
            Return ItemModel.DDStartDate
        End Get
        Set(value As System.Nullable(Of Integer))
            If ItemModel Is Nothing Then Exit Property
                Dim oldValue As System.Nullable(Of Integer) = ItemModel.DDStartDate
            Dim changed = ChangePropertyValue(ItemModel.DDStartDate, value, NameOf(DDStartDate))
            If changed Then
                RaisePropertyChanged(NameOf(DDStartDate))
                RaisePropertyChanged(NameOf(DDStartDate_Visible))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Nullable(Of Integer))((NameOf(DDStartDate)), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same lookup order as the other labels, with "DDStart Date" as the default text.
    ''' </summary>
    Public ReadOnly Property DDStartDate_Label() As String
        Get
            Dim label As String = ""
            Select Case UserGetLabelDsc(NameOf(DDStartDate), label)
                Case True
                    '-- do nothing
                Case False
                    Return XperiosLanguage.GetLanguageString((NameOf(DDStartDate)), "DDStart Date")
            End Select
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether DDStartDate has a value. Unlike ContactID_IsChecked, the setter
    ''' changes DDStartDate for neither True nor False: it only raises the two notifications and
    ''' reports the previous HasValue, so after setting False the getter still returns True while a
    ''' date is stored.
    ''' </summary>
    Public Property DDStartDate_IsChecked() As Boolean
        Get
            Return DDStartDate.HasValue
        End Get
        Set(value As Boolean)
                Dim oldValue As Boolean = DDStartDate.HasValue
            RaisePropertyChanged(NameOf(DDStartDate_IsChecked))
                RaisePropertyChanged(NameOf(DDStartDate_Visible))
                PropertyModified(Of Boolean)((NameOf(DDStartDate_IsChecked)), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDStartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDStartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Comparing a null Nullable(Of Integer) with 0 yields Nothing, which If
                        ' treats as False, so in Browse mode a null start date stays visible and
                        ' only a stored 0 hides it. Example: Nothing gives True, 0 gives False, 5
                        ' gives True.
                        If DDStartDate = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like the other tooltips, this falls back to "" when no user-defined text exists.
    ''' </summary>
    Public ReadOnly Property DDStartDate_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip((NameOf(DDStartDate)))
            If tooltip = "" Then tooltip = ""
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Every child-collection property follows one pattern: ChangePropertyValue is called with an
    ''' empty property name, and the notification uses a literal string equal to the property name,
    ''' so renaming a property also means editing that string. None of these setters touch Modified,
    ''' ItemModel or the parent collection.
    ''' </summary>
    Public Property Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection() As Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection
        Get
            Return m_Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection)
            If ChangePropertyValue(Of Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection)(m_Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection, value, "") Then
                RaisePropertyChanged("Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection")
            End If
        End Set
    End Property

    Public Property Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection() As Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection
        Get
            Return m_Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection)
            If ChangePropertyValue(Of Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection)(m_Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection, value, "") Then
                RaisePropertyChanged("Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection")
            End If
        End Set
    End Property

    Public Property Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection() As Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection
        Get
            Return m_Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection)
            If ChangePropertyValue(Of Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection)(m_Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection, value, "") Then
                RaisePropertyChanged("Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection")
            End If
        End Set
    End Property

    Public Property Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection() As Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection
        Get
            Return m_Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection)
            If ChangePropertyValue(Of Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection)(m_Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection, value, "") Then
                RaisePropertyChanged("Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection")
            End If
        End Set
    End Property

    Public Property Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection() As Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection
        Get
            Return m_Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection)
            If ChangePropertyValue(Of Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection)(m_Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection, value, "") Then
                RaisePropertyChanged("Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection")
            End If
        End Set
    End Property

    Public Property Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection() As Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection
        Get
            Return m_Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection)
            If ChangePropertyValue(Of Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection)(m_Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection, value, "") Then
                RaisePropertyChanged("Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The last of the seven child collections, under the same rules; replacing it with the same
    ''' instance raises no notification if ChangePropertyValue reports no change.
    ''' </summary>
    Public Property Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection() As Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection
        Get
            Return m_Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection)
            If ChangePropertyValue(Of Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection)(m_Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection, value, "") Then
                RaisePropertyChanged("Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolved through the parent collection on each read rather than stored on the item, so it
    ''' follows whatever the collection currently returns. It is Nothing when there is no parent, as
    ''' with items built in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            If ParentCollection Is Nothing = True Then
                Return Nothing
            End If
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation and the same Nothing case as ParentUpdateableViewModel, for the container
    ''' view model.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing = True Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


    ''' <summary>
    ''' Outside design mode, the parent is stored before the Me.ParentCollection access that
    ''' follows, because that property casts the stored ParentListCollection; the parameter shares
    ''' the property's name, so the Me qualifier is what reaches the property. With Attach False,
    ''' the item knows its parent but is not added to VmList, and its setters skip flagging the
    ''' parent modified. In design mode none of this runs, so ParentCollection stays Nothing and
    ''' Attached keeps its initial value.
    ''' </summary>
    Public Sub New(ParentCollection As Contact_SelectDashBoardSummaryByContactViewModelCollection, Attach As Boolean)
        If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' This line and InitialiseViewModel run in both modes. The description is assigned first,
        ' so it is already set when InitialiseViewModel is called.
        ItemTypeDsc = "Contact_SelectDashBoardSummaryByContacts"
        InitialiseViewModel()
    End Sub

End Class
